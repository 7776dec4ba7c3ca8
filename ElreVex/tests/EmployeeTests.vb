Imports ElreVex
Imports System.Windows.Forms

Public Class EmployeeTests

    ' Employee login by ID (CheckLogin -> eb_LoginIDCheck). A login that finds the employee meets the licence check
    ' (ValidateKeyEx on the organisation's key), which stays in force: an organisation without a valid key is refused.
    <Fact>
    Public Sub LoginByIdFindsTheEmployeeAndTheLicenceCheckRefusesAnInvalidKey()
        OnUIThread(
            Sub()
                Kiosk.Fresh()
                SeedAdmin()
                SeedEmployee(10, "E100", "Ada", "Lovelace")
                Seed("UPDATE Organizations SET LicenseKey = 'not a key' WHERE OrganizationSys = 1")

                Assert.False(CheckLogin("E999", 0, ""))
                Dim refusal = Assert.ThrowsAny(Of Exception)(Function() CheckLogin("e100", 0, ""))
                Assert.Contains("ValidateKeyEx", refusal.StackTrace) ' the key does not decrypt
                Assert.NotEqual(10, CInt(o.CurrentUser.UserSys))
                Assert.Equal(0, g_Intranet)
            End Sub)
    End Sub

    ' PIN rules of the login: with the PIN checked a wrong PIN is refused and the right one finds the employee; with
    ' logins by PIN alone (ValidateUserLoginAgainstUserPINOnly) the PIN finds the employee without an ID.
    <Fact>
    Public Sub LoginChecksThePinAndFindsTheEmployeeByPinAlone()
        OnUIThread(
            Sub()
                Kiosk.Fresh()
                SeedAdmin()
                SeedEmployee(10, "E100", "Ada", "Lovelace", "4321")
                Seed("UPDATE Organizations SET LicenseKey = 'not a key' WHERE OrganizationSys = 1")

                Assert.False(CheckLogin("E100", 0, "1111", False, True))
                Assert.ThrowsAny(Of Exception)(Function() CheckLogin("E100", 0, "4321", False, True))
                Assert.False(CheckLogin("", 0, "9999", False, True, True))
                Assert.ThrowsAny(Of Exception)(Function() CheckLogin("", 0, "4321", False, True, True))
            End Sub)
    End Sub

End Class

''' <summary>
''' Employees at work, behind the licence check: the organisation's statuses In, Out and Lunch with a status button each
''' (Out with an unknown returning time), a returning button, and two employees.
''' </summary>
Public Class EmployeeStatusTests
    Implements IDisposable

    Public Sub New()
        OnUIThread(Sub()
                       StartVisitorKiosk()
                       Seed("INSERT INTO Statuses (StatusSys, OrganizationSys, Status, StatusTypeName, DisplayOrder) VALUES (3, 1, 'Lunch', 'Out', 3);" &
                            "INSERT INTO StatusButtons (OrganizationSys, ButtonCaption, MappingStatusSys, UseUnknownReturningTime, DisplayOrder) VALUES (1, 'In', 1, 0, 1), (1, 'Lunch', 3, 0, 2), (1, 'Out', 2, 1, 3);" &
                            "INSERT INTO ReturningButtons (OrganizationSys, ButtonCaption, AmountOfTime, UnitOfTime, DisplayOrder) VALUES (1, '30 min', 30, 'minutes', 1)")
                       SeedEmployee(10, "E100", "Ada", "Lovelace")
                       SeedEmployee(11, "E200", "Grace", "Hopper")
                       ' The kiosk's cache of the organisation's buttons starts afresh with the fresh store, as at its first start.
                       Caching.CheckCachedData(o.DataAccess.LoadSQLFromWeb("EXEC eb_CheckCachedData @LastCachedTime = NULL, @OrganizationSys = 1"))
                   End Sub)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        EndVisitorKiosk(Sub()
                            g_QuickSignInOut = False
                            g_CardSwiped = False
                            ReviewTimeRecordsForm = Nothing
                            g_StaffAskQuestions = False
                        End Sub)
    End Sub

    ''' <summary>Fills o.CurrentUser from eb_LoginIDCheck as CheckLogin does once its licence check passes.</summary>
    Friend Shared Sub FillCurrentUser(userID As String)
        Dim ds = o.DataAccess.LoadSQLFromWeb("EXEC eb_LoginIDCheck @UserID = " & o.DataAccess.DBIn(userID, False, False, False, False) & ", @UserPIN = '', @LoadContactInfo = '1', @IgnorePIN = 1, @OrganizationSys = 1")
        Dim r = ds.Tables(0).Rows(0)
        With o.CurrentUser
            .FirstName = r("FirstName") : .LastName = r("LastName") : .UserID = r("UserID") : .UserSys = r("UserSys") : .ContactSys = r("ContactSys")
            .OrganizationSys = r("OrganizationSys") : .OrganizationName = r("OrgName") : .OrganizationLocationSys = r("OrganizationLocationSys") : .UserTypeSys = r("UserTypeSys")
            .ContactStatus = ds.Tables(1) : .ContactNotesUnread = ds.Tables(2) : .EmployeeDetail = ds.Tables(3) : .LoggedIn = True
        End With
        g_lngInStatusSys = r("InStatusSys")
        g_lngOutStatusSys = r("OutStatusSys")
    End Sub

    ''' <summary>The employee logs in on the Employee Login screen (its success step): the logged-in screen's status buttons.</summary>
    Private Shared Function LogIn(userID As String) As IEnumerable(Of Button)
        o.LoadForm.EmployeeLogin()
        FillCurrentUser(userID)
        CallPrivate(EmployeeLoginForm, "LoginSucceeded")
        Return Member(Of Panel)(LoggedInForm, "panelStatusButtons").Controls.OfType(Of Button)()
    End Function

    ''' <summary>The employee logs in and presses a status button.</summary>
    Private Shared Sub Press(userID As String, caption As String)
        Dim buttons = LogIn(userID)
        Assert.Equal({"In", "Lunch", "Out"}, buttons.Select(Function(b) b.Text))
        buttons.Single(Function(b) b.Text = caption).PerformClick()
        Application.DoEvents()
    End Sub

    ''' <summary>The status history of a contact: status and comment, oldest first.</summary>
    Private Shared Function History(contactSys As Integer) As String()
        Return Store("SELECT StatusSys, Comment, ReturningTime FROM StatusHistory WHERE ContactSys = " & contactSys & " ORDER BY StatusHistorySys").Rows.Cast(Of DataRow)().
            Select(Function(r) $"{r(0)} {r(1)}{If(IsDBNull(r(2)), "", " back")}").ToArray()
    End Function

    ' In, Lunch (a comment and a returning time on the status detail screen) and Out, pressed by two employees on the
    ' logged-in screen's status buttons (eb_StatusButtons_GetByOrganizationSys), land in their status history (eb_SetStatus).
    <Fact>
    Public Sub EmployeesPressInLunchAndOut()
        OnUIThread(Sub()
                       For Each id In {"E100", "E200"}
                           Press(id, "In")
                           Press(id, "Lunch")
                           Member(Of TextBox)(StatusDetailForm, "txtComment").Text = "Canteen"
                           Member(Of Panel)(StatusDetailForm, "panelReturningButtons").Controls.OfType(Of Button)().Single().PerformClick()
                           Press(id, "Out")
                       Next
                       For Each contactSys In {10, 11}
                           Assert.Equal({"1 (Kiosk Punch)", "3 Canteen (Kiosk Punch) back", "2 (Kiosk Punch)"}, History(contactSys))
                       Next
                       NoDialogs()
                   End Sub)
    End Sub

    ' A status button whose caption holds an underscore (the button's Name joins the caption and its data with "_") still
    ' sets its status.
    <Fact>
    Public Sub StatusButtonWithAnUnderscoreInItsCaptionSetsItsStatus()
        OnUIThread(Sub()
                       Seed("UPDATE StatusButtons SET ButtonCaption = 'In_Office' WHERE MappingStatusSys = 1")
                       Caching.CheckCachedData(o.DataAccess.LoadSQLFromWeb("EXEC eb_CheckCachedData @LastCachedTime = NULL, @OrganizationSys = 1"))
                       LogIn("E100").Single(Function(b) b.Text = "In_Office").PerformClick()
                       Application.DoEvents()
                       Assert.Equal({"1 (Kiosk Punch)"}, History(10))
                       NoDialogs()
                   End Sub)
    End Sub

    ' A custom status button while no custom status is configured: the logged-in screen says so and stays usable.
    <Fact>
    Public Sub UnconfiguredCustomStatusButtonLeavesTheScreenUsable()
        OnUIThread(Sub()
                       Seed("INSERT INTO StatusButtons (OrganizationSys, ButtonCaption, MappingStatusSys, IsCustom, DisplayOrder) VALUES (1, 'Other', NULL, 1, 4)")
                       Caching.CheckCachedData(o.DataAccess.LoadSQLFromWeb("EXEC eb_CheckCachedData @LastCachedTime = NULL, @OrganizationSys = 1"))
                       LogIn("E100").Single(Function(b) b.Text = "Other").PerformClick()
                       Assert.True(LoggedInForm.Enabled)
                       NoDialogs()
                   End Sub)
    End Sub

    ' Screening questions (StaffAskQuestions with a staff profile): In asks the staff free-text question, then the safety video
    ' (asked again once a day: skipped while answered within 24 hours); once answered and confirmed, the status is stored
    ' with the kiosk's comment, without the SQL quotes.
    <Fact>
    Public Sub StaffScreeningQuestionsStoreTheStatusComment()
        OnUIThread(Sub()
                       Dim video = IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "safety.mp4")
                       IO.File.WriteAllBytes(video, {})
                       Seed("INSERT INTO QuestionProfiles (QuestionProfileSys, OrganizationSys, ProfileName) VALUES (2, 1, 'Staff');" &
                            "INSERT INTO CustomColumns (CustomColumnSys, OrganizationSys, ColumnName, SettingValueTypeSys) VALUES (2, 1, 'Report', 1), (3, 1, 'Safety video', 36);" &
                            "INSERT INTO Questions (QuestionSys, CustomColumnSys, QuestionProfileSys, QuestionText, DefaultValue, DisplayOrder) VALUES (2, 2, 2, 'Anything to report?', NULL, 1), (3, 3, 2, 'Safety video', @v, 2)", "@v", video)
                       Setting("StaffAskQuestions", True)
                       Setting("StaffQuestionProfile", 2)
                       LoadEIOBoardSettings()
                       ' The server's questions as the kiosk loads them, the video's skip window set (the stand-in's store keeps none).
                       g_BDStaffLoginQuestionsCache = daBoard.GetQuestionsEx(1, Nothing, True, True, Nothing, Nothing, 2, Nothing, True, True)
                       g_BDStaffLoginQuestionsCache.Last().SkipAnswered = True
                       g_BDStaffLoginQuestionsCache.Last().HoursToSkip = 24
                       Press("E100", "In")
                       Assert.True(PumpUntil(Function() Showing(Of frmGuestQuestionFreeForm)() IsNot Nothing))
                       Dim question = Showing(Of frmGuestQuestionFreeForm)()
                       Assert.Contains("Anything to report?", Member(Of Label)(question, "lblQuestionText").Text)
                       Member(Of TextBox)(question, "txtAnswer").Text = "All fine"
                       CallPrivate(question, "cmdNext_Click", question, EventArgs.Empty)
                       Dim videoScreen = Showing(Of frmGuestQuestionVideo)()
                       Assert.NotNull(videoScreen)
                       CallPrivate(videoScreen, "cmdNext_Click", videoScreen, EventArgs.Empty)
                       Confirm()
                       Assert.Equal({"1 (Kiosk Punch)"}, History(10))
                       NoDialogs()
                   End Sub)
    End Sub

    ' Quick sign in/out: a badge login (the main screen's DoLoginSuccess) of an employee who has no status yet signs him In.
    ' A visitor with a badge (GuestUseUserLogin, visitors' statuses of their own) swipes twice: In, then Out, and is told so.
    <Fact>
    Public Sub QuickSignInOfANewEmployeeWritesIn()
        OnUIThread(Sub()
                       SeedEmployee(12, "E300", "Alan", "Turing")
                       Seed("INSERT INTO Statuses (StatusSys, OrganizationSys, Status, StatusTypeName, DisplayOrder) VALUES (4, 1, 'Visiting', 'In', 4), (5, 1, 'Left', 'Out', 5)")
                       SeedEmployee(13, "V400", "Jane", "Doe")
                       Setting("GuestUseUserLogin", True)
                       Setting("GuestStatusIn", 4)
                       Setting("GuestStatusOut", 5)
                       LoadEIOBoardSettings()
                       g_QuickSignInOut = True
                       g_CardSwiped = True
                       FillCurrentUser("E300")
                       CallPrivate(MainScreenForm, "DoLoginSuccess")
                       Assert.Equal({"1 (Kiosk Punch)"}, History(12))
                       For Each said In {"In", "Out"}
                           g_CardSwiped = True
                           FillCurrentUser("V400")
                           o.CurrentUser.Guest = True
                           CallPrivate(MainScreenForm, "DoLoginSuccess")
                           Assert.StartsWith("Signing you " & said & ".", Member(Of Label)(LoggedInForm, "lblQuickSignInOut").Text)
                       Next
                       Assert.Equal({"4 (Kiosk Punch)", "5 (Kiosk Punch)"}, History(13))
                       NoDialogs()
                   End Sub)
    End Sub

    ' Time Records: a day punched In at 9:00 and Out at 17:00 through the kiosk counts 8 hours, on the screen's first
    ' Show and again after another date range, also when the From date carries a time of day; a range without records
    ' shows no rows.
    <Fact>
    Public Sub TimeRecordsCountThePunchedHours()
        OnUIThread(Sub()
                       Press("E100", "In")
                       Press("E100", "Out")
                       ' The two punches are moved to yesterday's 9:00 and 17:00: a test can't wait for the hours to pass.
                       Dim day = Date.Today.AddDays(-1)
                       Seed("UPDATE StatusHistory SET DateUpdated = CASE StatusSys WHEN 1 THEN @in ELSE @out END", "@in", day.AddHours(9), "@out", day.AddHours(17))
                       LogIn("E100")
                       Member(Of Button)(LoggedInForm, "cmdTimeRecords").PerformClick()
                       Dim f = ReviewTimeRecordsForm
                       Dim dateText = Function(d As Date) Format(d, Globalization.CultureInfo.CurrentCulture.DateTimeFormat.ShortDatePattern)
                       For Each from In {day.AddDays(-3), day, day.AddHours(12)}
                           Member(Of DateTimePicker)(f, "dtpFromDate").Value = from
                           Member(Of Button)(f, "btnShow").PerformClick()
                           Dim rows = CType(Member(Of DataGrid)(f, "dgvReviewTimeRecord").DataSource, DataTable).Rows.Cast(Of DataRow)()
                           Assert.Equal(dateText(from), rows.First()("Date"))
                           Assert.Equal("8.00", rows.Single(Function(r) r("Date") = dateText(day))("Time"))
                           Assert.Equal("8.00", rows.Last()("Time")) ' the totals
                       Next
                       Member(Of DateTimePicker)(f, "dtpFromDate").Value = day.AddDays(-12)
                       Member(Of DateTimePicker)(f, "dtpToDate").Value = day.AddDays(-10)
                       Member(Of Button)(f, "btnShow").PerformClick()
                       Assert.Empty(CType(Member(Of DataGrid)(f, "dgvReviewTimeRecord").DataSource, DataTable).Rows)
                       NoDialogs()
                   End Sub)
    End Sub

    ' Notes: after Details in the All view the screen comes back (Activated) still showing all, and Next page goes on
    ' through all the notes.
    <Fact>
    Public Sub NotesNextPageAfterDetailsStaysInTheAllView()
        OnUIThread(Sub()
                       For i = 1 To 9
                           Seed("INSERT INTO Notes (ContactSys, EnteredBySys, NoteText, DateEntered, DateRead) VALUES (10, 11, @t, @d, @d)", "@t", "Note " & i, "@d", Date.Now.AddMinutes(-i))
                       Next
                       LogIn("E100")
                       CallPrivate(LoggedInForm, "cmdUnreadNotes_Click", LoggedInForm, EventArgs.Empty)
                       Dim notes = ReadNotesForm
                       Dim list = Member(Of ListView)(notes, "lstNotes")
                       Member(Of Button)(notes, "cmdAll").PerformClick()
                       list.Items(0).Selected = True
                       Member(Of Button)(notes, "cmdDetails").PerformClick()
                       NoteForm.CloseForm()
                       CallPrivate(notes, "frmReadNotes_Activated", notes, EventArgs.Empty)
                       Member(Of Button)(notes, "cmdNextPage").PerformClick()
                       Assert.Equal({"Note 9"}, list.Items.Cast(Of ListViewItem)().Select(Function(i) i.SubItems(2).Text))
                       NoDialogs()
                   End Sub)
    End Sub

    ' Notes: Print Unread after Next page prints every note still unread, not only those from the list's page on (a page
    ' the list shows is marked read).
    <Fact>
    Public Sub NotesPrintUnreadAfterNextPagePrintsEveryUnreadNote()
        OnUIThread(Sub()
                       For i = 1 To 9
                           Seed("INSERT INTO Notes (ContactSys, EnteredBySys, NoteText, DateEntered) VALUES (10, 11, @t, @d)", "@t", "Note " & i, "@d", Date.Now.AddMinutes(-i))
                       Next
                       LogIn("E100")
                       CallPrivate(LoggedInForm, "cmdUnreadNotes_Click", LoggedInForm, EventArgs.Empty)
                       Dim notes = ReadNotesForm
                       Member(Of Button)(notes, "cmdNextPage").PerformClick()
                       Dim unread = Store("SELECT NoteText FROM Notes WHERE DateRead IS NULL").Rows.Cast(Of DataRow)().Select(Function(r) CStr(r(0))).ToArray()
                       Assert.NotEmpty(unread)
                       Member(Of Button)(notes, "cmdPrintNotes").PerformClick() ' the text is built; printing itself fails here (no printer) and is logged
                       Assert.All(unread, Sub(t) Assert.Contains(t, Member(Of String)(notes, "strNoteText")))
                       NoDialogs()
                   End Sub)
    End Sub

    ' A badge read with the store down: with offline caching on, the main screen kept the organisation's users and their
    ' status when it was last shown (eb_GetOrganizationUsers), and a badge logs its employee in from that cache, showing
    ' the status. After their log-offs an unknown badge leaves the main screen with its message, no login form over it.
    <Fact>
    Public Sub BadgeWithTheStoreDownLogsInFromTheOfflineCache()
        OnUIThread(Sub()
                       g_EnableOfflineCaching = True
                       g_blnDisableKeypadLogin = False
                       Press("E200", "In")
                       Dim screen = MainScreenForm
                       GetType(frmMainScreen).GetField("timeOfLastCacheCheck", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).SetValue(screen, Date.MinValue)
                       CallPrivate(screen, "frmMainScreen_Activated", screen, EventArgs.Empty)
                       WithStoreDown(Sub()
                                         For Each badge In {("E100", 10, ""), ("E200", 11, "In")}
                                             screen.UserIdQueue.Enqueue(New UserIdQueueItem With {.UserId = badge.Item1, .PortName = "COM3", .ComOption = 3})
                                             Assert.True(PumpUntil(Function() LoggedInForm IsNot Nothing), Member(Of Label)(screen, "lblErrorMessage").Text)
                                             Assert.Equal(badge.Item2, CInt(o.CurrentUser.UserSys))
                                             Assert.Equal(badge.Item3, Member(Of Label)(LoggedInForm, "lblCurrentStatus").Text)
                                             Member(Of Button)(LoggedInForm, "cmdLogoff").PerformClick()
                                         Next
                                         screen.UserIdQueue.Enqueue(New UserIdQueueItem With {.UserId = "Z999", .PortName = "COM3", .ComOption = 3})
                                         Assert.True(PumpUntil(Function() Member(Of Label)(screen, "lblErrorMessage").Text = "User not found in offline cache."))
                                         Assert.True(PumpUntil(Function() Not Application.OpenForms.OfType(Of frmEmployeeLogin)().Any(Function(f) f.Visible)))
                                     End Sub)
                       NoDialogs()
                   End Sub)
    End Sub

End Class
