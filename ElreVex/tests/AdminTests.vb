Imports System.ComponentModel
Imports System.Windows.Forms
Imports ElreVex
Imports Microsoft.Win32

''' <summary>
''' The admin screen's Save (frmAdmin: test login, then every setting to the kiosk's registry key) and the kiosk
''' reading the settings back at its next load (LoadEIOBoardSettings). The registry key is put back afterwards.
''' </summary>
Public Class AdminTests
    Implements IDisposable

    Private ReadOnly savedValues As Dictionary(Of String, Tuple(Of Object, RegistryValueKind)) = SaveKioskKey()

    Public Sub New()
        OnUIThread(AddressOf StartVisitorKiosk)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Try
            EndVisitorKiosk(Sub() AdminForm = Nothing)
        Finally
            PutBackKioskKey(savedValues)
        End Try
    End Sub

    <Fact>
    Public Sub SavedSettingIsReadBackByTheKiosk()
        OnUIThread(Sub()
                       o.LoadForm.Admin()
                       Dim admin = AdminForm
                       Member(Of NumericUpDown)(admin, "numGuestConfirmTimeout").Value = 15
                       CallPrivate(admin, "cmdSave_Click", admin, EventArgs.Empty)

                       g_GuestConfirmTimeout = 0
                       LoadEIOBoardSettings()
                       Assert.Equal(15D, g_GuestConfirmTimeout)
                       NoDialogs()
                   End Sub)
    End Sub

    ''' <summary>The General tab's server typed bare and the admin password: stored as the kiosk reads them (address made whole, password encrypted).</summary>
    <Fact>
    Public Sub SavedServerAndPasswordAreReadBackAsEntered()
        OnUIThread(Sub()
                       o.LoadForm.Admin()
                       Dim admin = AdminForm
                       Member(Of TextBox)(admin, "txtServer").Text = "127.0.0.1"
                       CallPrivate(admin, "cmdSave_Click", admin, EventArgs.Empty)

                       Assert.IsType(Of Byte())(Registry.GetValue(EBRegistryKey, "AdminPassword", Nothing))
                       g_strEIOBoardServer = ""
                       g_Password = ""
                       LoadEIOBoardSettings()
                       Assert.Equal("http://127.0.0.1/", g_strEIOBoardServer)
                       Assert.Equal("secret", g_Password)
                       NoDialogs()
                   End Sub)
    End Sub

    ''' <summary>
    ''' Save and start again: what is set on the screen is stored under the names the kiosk reads, and a Save with nothing
    ''' changed keeps it all. Fails on a setting that the screen saves but never loads, a section that never saves, a value
    ''' read back under another name or changed at the start, and an idle window start after noon.
    ''' </summary>
    <Fact>
    Public Sub SaveAndStartAgainKeepsTheSettings()
        OnUIThread(Sub()
                       Seed("INSERT INTO Views (ViewSys, ViewName, OrganizationSys) VALUES (1, 'Lobby', 1), (2, 'Desk', 1)")
                       Registry.SetValue(EBRegistryKey, "DefaultView", 2)
                       Registry.SetValue(EBRegistryKey, "IDCardScannerSourceName", "Scanner A") ' chosen before from the scanner's sources
                       LoadEIOBoardSettings()
                       Dim admin = OpenAdmin()
                       Member(Of TextBox)(admin, "txtOfflineCacheCheck").Text = "20"
                       Member(Of YesNoToggle)(admin, "chkEnablePrinting").Checked = True
                       Member(Of ComboBox)(admin, "cmbPrinter").SelectedItem = "DYMO LabelWriter 450 (DYMO Native)"
                       Member(Of TextBox)(admin, "txtTemplatePath").Text = "badge.label"
                       Member(Of NumericUpDown)(admin, "nudInitialLabelCount").Value = 100
                       Member(Of NumericUpDown)(admin, "nudLowLabelWarning").Value = 20
                       Member(Of NumericUpDown)(admin, "nudQuickMessageDelay").Value = 3
                       Member(Of NumericUpDown)(admin, "nudHereToSeeMinSearchChars").Value = 5
                       Member(Of NumericUpDown)(admin, "nudSignOutMinSearchChars").Value = 4
                       Member(Of NumericUpDown)(admin, "numNumberOfPics").Value = 2
                       Member(Of NumericUpDown)(admin, "numTimeBetweenPics").Value = 3
                       Member(Of TextBox)(admin, "txtIdleWaitPeriod").Text = "30"
                       Member(Of DateTimePicker)(admin, "dtpIdleWindowStart").Value = Date.Today.AddHours(13)
                       Member(Of DateTimePicker)(admin, "dtpIdleWindowEnd").Value = Date.Today.AddHours(15)
                       admin.SelectTabPage(frmAdmin.AdminTabPages.Views)
                       Member(Of ListView)(admin, "lstViews").Items.Cast(Of ListViewItem)().Single(Function(i) i.Tag.ToString = "1").Checked = True
                       For Each round In {"set", "unchanged"}
                           CallPrivate(admin, "cmdSave_Click", admin, EventArgs.Empty)
                           Assert.Equal("13:00-15:00", MainScreenForm.IdleUpdater.IdleWindowStart & "-" & MainScreenForm.IdleUpdater.IdleWindowEnd)
                           LoadEIOBoardSettings() ' the next start
                           Assert.Equal(round & ": 20000|True|DYMO LabelWriter 450 (DYMO Native)|badge.label|100|20|3000|False|True|5|4|2|3|30|13:00|15:00|Scanner A|GreyScale|300|1",
                                        round & ": " & String.Join("|", g_CheckConnectionInterval, g_LabelPrintingEnabled, g_LabelPrintingPrinterName, g_LabelPrintingTemplatePath,
                                            g_LabelAlertsInitialLabelCount, g_LabelAlertsLowLabelWarning, g_QuickMessageDelay, g_blnDisableKeypadLogin, g_AllowClearBasge,
                                            g_HereToSeeMinSearchChars, g_SignOutMinSearchChars, g_WebcamNumberOfAutoPics, g_WebcamIntervalOfAutoPics, g_IdleWaitPeriod,
                                            g_IdleWindowStart, g_IdleWindowEnd, g_IDCardScannerSourceName, g_IDCardScannerColorSetting, g_IDCardScannerDpi, g_DefaultView))
                           admin = OpenAdmin()
                       Next
                       NoDialogs()
                   End Sub)
    End Sub

    ''' <summary>New on each admin list (view, status button, returning button, question profile, question): the row is stored and
    ''' listed at once. Fails on a New button left disabled.</summary>
    <Fact>
    Public Sub NewAddsEachItemAndListsIt()
        OnUIThread(Sub()
                       Seed("INSERT INTO CustomColumns (OrganizationSys, ColumnName, ColumnCategorySys, ProfileSys) VALUES (1, @n, 2, 1)", "@n", "Company")
                       Dim admin = OpenAdmin()
                       Press(admin, "cmdNewView", frmAdmin.AdminTabPages.Views)
                       PumpUntil(Function() Not AddEditView.bwLoadView.IsBusy)
                       Member(Of TextBox)(AddEditView, "txtViewName").Text = "Lobby"
                       Member(Of TextBox)(AddEditView, "txtInterval").Text = "30" ' a new view's 1 second is refused
                       Member(Of TabControl)(AddEditView, "tabViewSettings").SelectedIndex = 3 ' Columns
                       Press(AddEditView, "cmdShowAll")
                       Press(AddEditView, "cmdSave")
                       Listed(admin, "lstViews", "Lobby", "SELECT ViewName FROM Views")

                       Press(admin, "cmdNewStatusButton", frmAdmin.AdminTabPages.StatusButtons)
                       Member(Of TextBox)(DefineStatusButtonForm, "txtCaption").Text = "At lunch"
                       Press(DefineStatusButtonForm, "cmdSave")
                       Listed(admin, "lstStatusButtons", "At lunch", "SELECT ButtonCaption FROM StatusButtons")

                       Press(admin, "cmdNewReturningButton", frmAdmin.AdminTabPages.ReturningButtons)
                       Member(Of TextBox)(DefineReturningButtonForm, "txtCaption").Text = "Soon"
                       Press(DefineReturningButtonForm, "cmdSave")
                       Listed(admin, "lstReturningButtons", "Soon", "SELECT ButtonCaption FROM ReturningButtons")

                       Press(admin, "btnProfileNew", frmAdmin.AdminTabPages.GuestQuestions)
                       Member(Of TextBox)(admin, "txtProfileName").Text = "Contractors"
                       Press(admin, "btnProfileNew")
                       PumpUntil(Function() Not Member(Of BackgroundWorker)(admin, "bwLoadTabSettings").IsBusy)
                       Assert.Contains("Contractors", Store("SELECT ProfileName FROM QuestionProfiles").Rows.Cast(Of DataRow)().Select(Function(r) r(0).ToString))
                       Assert.Contains("Contractors", Member(Of ComboBox)(admin, "cmbQuestionProfiles").Items.Cast(Of Object)().Select(Function(p) p.ToString))

                       Press(admin, "btnNewQuestion")
                       Dim question = AddEditGuestQuestion
                       PumpUntil(Function() Not Member(Of BackgroundWorker)(question, "bwLoadQuestion").IsBusy)
                       Member(Of ComboBox)(question, "cmbCustomFields").SelectedIndex = 1
                       Member(Of TextBox)(question, "txtQuestion").Text = "Your company?"
                       Press(question, "cmdSave")
                       Listed(admin, "lstGuestQuestions", "Your company?", "SELECT QuestionText FROM Questions")
                       NoDialogs()
                   End Sub)
    End Sub

    ''' <summary>View Email Alerts lists the alerts queued between the two dates, none outside them.</summary>
    <Fact>
    Public Sub ViewEmailAlertsListsThoseQueuedBetweenTheDates()
        OnUIThread(Sub()
                       For Each queued In {New Date(2024, 3, 1, 9, 0, 0), New Date(2024, 3, 5, 17, 0, 0), New Date(2024, 2, 29, 23, 0, 0), New Date(2024, 3, 6, 8, 0, 0)}
                           Seed("INSERT INTO Emails (EmailAddress, Subject, DateCreated) VALUES ('desk@example.com', @s, @d)", "@s", queued.ToString("MMM d"), "@d", queued)
                       Next
                       Dim admin = OpenAdmin()
                       admin.SelectTabPage(frmAdmin.AdminTabPages.Logs)
                       Member(Of DateTimePicker)(admin, "dtpDispatchStart").Value = New Date(2024, 3, 1)
                       Member(Of DateTimePicker)(admin, "dtpDispatchEnd").Value = New Date(2024, 3, 5)
                       Press(admin, "btnDispatchQueue")
                       Dim grid = Member(Of DataGridView)(admin, "dgvLog")
                       Assert.Equal({"Mar 1", "Mar 5"}, grid.Rows.Cast(Of DataGridViewRow)().Select(Function(r) r.Cells("Subject").Value.ToString))
                       NoDialogs()
                   End Sub)
    End Sub

    ''' <summary>A comm port box set back to None and saved: the next start has no port there, so the box shows None again.</summary>
    <Fact>
    Public Sub PortSetToNoneIsClearedAtTheNextStart()
        OnUIThread(Sub()
                       Registry.SetValue(EBRegistryKey, "Com1Port", "COM7")
                       Registry.SetValue(EBRegistryKey, "Com1Option", 1)
                       LoadEIOBoardSettings()
                       Dim admin = OpenAdmin()
                       Member(Of ComboBox)(admin, "cboPorts1").Text = GlobalMessages.GetText(GlobalMessages.LabelMessages.CommPortOptionNone)
                       CallPrivate(admin, "cmdSave_Click", admin, EventArgs.Empty)

                       LoadEIOBoardSettings()
                       Assert.Equal("", g_Com1Port)
                       NoDialogs()
                   End Sub)
    End Sub

    Private Function OpenAdmin() As frmAdmin
        o.LoadForm.Admin()
        PumpUntil(Function() Not Member(Of BackgroundWorker)(AdminForm, "bwLoadTabSettings").IsBusy)
        Application.DoEvents()
        Return AdminForm
    End Function

    ''' <summary>Presses a button as a user does: on its tab, only when it is enabled.</summary>
    Private Sub Press(form As Form, button As String, Optional page As frmAdmin.AdminTabPages? = Nothing)
        If page.HasValue Then CType(form, frmAdmin).SelectTabPage(page.Value)
        Dim b = Member(Of Button)(form, button)
        Assert.True(b.CanSelect, button & " is disabled or hidden")
        b.PerformClick()
        Application.DoEvents()
    End Sub

    ''' <summary>Opens a question of the Guest Questions tab in the question editor, as a user does, and waits for it to load.</summary>
    Private Function EditQuestion(admin As frmAdmin, text As String) As frmAddEditGuestQuestion
        admin.SelectTabPage(frmAdmin.AdminTabPages.GuestQuestions)
        PumpUntil(Function() Not Member(Of BackgroundWorker)(admin, "bwLoadTabSettings").IsBusy)
        Member(Of ListView)(admin, "lstGuestQuestions").Items.Cast(Of ListViewItem)().Single(Function(i) i.Text = text).Selected = True
        Press(admin, "btnEditQuestion")
        Dim question = AddEditGuestQuestion
        PumpUntil(Function() Not Member(Of BackgroundWorker)(question, "bwLoadQuestion").IsBusy)
        Application.DoEvents()
        Return question
    End Function

    ''' <summary>The new item is stored and the admin list shows it.</summary>
    Private Sub Listed(admin As frmAdmin, list As String, text As String, stored As String)
        Assert.Contains(text, Store(stored).Rows.Cast(Of DataRow)().Select(Function(r) r(0).ToString))
        Assert.Contains(text, Member(Of ListView)(admin, list).Items.Cast(Of ListViewItem)().SelectMany(Function(i) i.SubItems.Cast(Of ListViewItem.ListViewSubItem)().Select(Function(x) x.Text)))
    End Sub

    ''' <summary>
    ''' The question editor: a Yes/No question's stored "Yes -> Parking?" is shown by its Decisions dialog and kept by its
    ''' Save, and a change saved there is shown when the dialog is opened again; Skip Answered follows Auto Populate; a First
    ''' Name field's locked boxes come back with another field.
    ''' </summary>
    <Fact>
    Public Sub QuestionEditorKeepsDecisionsAndFollowsAutoPopulateAndFieldType()
        OnUIThread(Sub()
                       Seed("INSERT INTO CustomColumns (CustomColumnSys, OrganizationSys, ColumnName, SettingValueTypeSys, MappedColumn, ProfileSys) VALUES (2, 1, 'Badge', 9, 0, 1), (3, 1, 'Parking', 1, 0, 1);" &
                            "INSERT INTO CustomColumns (CustomColumnSys, OrganizationSys, ColumnName, SettingValueTypeSys, MappedColumn, ProfileSys, ColumnCategorySys) VALUES (4, 1, 'First', 1, 3, 1, 2), (5, 1, 'Visit', 1, 0, 1, 2);" &
                            "INSERT INTO Questions (QuestionSys, CustomColumnSys, QuestionProfileSys, QuestionText, DisplayOrder) VALUES (2, 2, 1, 'Badge?', 2), (3, 3, 1, 'Parking?', 3);" &
                            "INSERT INTO QuestionDecisions (QuestionSys, OptionSys, NextQuestionSys) VALUES (2, -2, 3)")
                       Dim admin = OpenAdmin()
                       Dim question = EditQuestion(admin, "Badge?")
                       Dim yes = Function() Member(Of DataGridView)(AddEditGuestQuestionDecision, "dgvDecisions").Rows.Cast(Of DataGridViewRow)().Single(Function(r) r.Cells(0).Value = "Yes").Cells(1)
                       Press(question, "btnDecisions")
                       Assert.Equal("Parking?", yes().Value)
                       Press(AddEditGuestQuestionDecision, "btnSave")
                       Assert.Equal({"-2 3"}, Store("SELECT OptionSys, NextQuestionSys FROM QuestionDecisions WHERE NextQuestionSys > 0").Rows.Cast(Of DataRow)().Select(Function(r) r(0) & " " & r(1)))
                       Press(question, "btnDecisions")
                       yes().Value = "<Cancel SignIn>"
                       Press(AddEditGuestQuestionDecision, "btnSave")
                       Press(question, "btnDecisions")
                       Assert.Equal("<Cancel SignIn>", yes().Value)
                       Press(AddEditGuestQuestionDecision, "btnCancel")

                       Dim autoPopulate = Member(Of YesNoToggle)(question, "chkAutoPopulate")
                       For Each click In {1, 2}
                           CallPrivate(autoPopulate, "On_Click", autoPopulate, EventArgs.Empty)
                           Assert.Equal(autoPopulate.Checked, Member(Of YesNoToggle)(question, "chkSkipAnswered").Enabled)
                       Next
                       Press(question, "cmdCancel")

                       Press(admin, "btnNewQuestion", frmAdmin.AdminTabPages.GuestQuestions)
                       question = AddEditGuestQuestion
                       PumpUntil(Function() Not Member(Of BackgroundWorker)(question, "bwLoadQuestion").IsBusy)
                       Dim fields = Member(Of HelperLibrary.AdvComboBox)(question, "cmbCustomFields")
                       Dim locked = {"chkShowToFirstPreReg", "chkRenewAnswerAfter", "intDaysToSkip", "intHoursToSkip", "lblDays", "lblHrs"}
                       fields.SelectedItemName = "First"
                       Assert.All(locked, Sub(name) Assert.False(Member(Of Object)(question, name).Enabled, name))
                       fields.SelectedItemName = "Visit"
                       Assert.All(locked, Sub(name) Assert.True(Member(Of Object)(question, name).Enabled, name))
                       NoDialogs()
                   End Sub)
    End Sub

    ''' <summary>A here-to-see question saved with the second of two profiles checked shows that profile checked when it is opened again.</summary>
    <Fact>
    Public Sub HereToSeeQuestionOpensWithItsSavedProfile()
        OnUIThread(Sub()
                       Seed("INSERT INTO GuestHereToSeeProfiles (GuestHereToSeeProfileSys, OrganizationSys, ProfileName) VALUES (1, 1, 'Staff'), (2, 1, 'Visitors');" &
                            "INSERT INTO CustomColumns (CustomColumnSys, OrganizationSys, ColumnName, SettingValueTypeSys, MappedColumn, ProfileSys) VALUES (2, 1, 'Host', 1, 9, 1);" &
                            "INSERT INTO Questions (QuestionSys, CustomColumnSys, QuestionProfileSys, QuestionText, DisplayOrder) VALUES (2, 2, 1, 'Here to see?', 2)")
                       Dim admin = OpenAdmin()
                       For Each round In {"saved", "opened again"}
                           Dim question = EditQuestion(admin, "Here to see?")
                           Dim profiles = Member(Of ListView)(question, "lstHereToSeeProfiles")
                           If round = "saved" Then profiles.Items.Cast(Of ListViewItem)().Single(Function(i) i.SubItems(1).Text = "Visitors").Checked = True
                           Assert.Equal(round & ": Visitors", round & ": " & String.Join(",", profiles.CheckedItems.Cast(Of ListViewItem)().Select(Function(i) i.SubItems(1).Text)))
                           Press(question, "cmdSave")
                       Next
                       NoDialogs()
                   End Sub)
    End Sub

    ''' <summary>Relay Device Manager with kiosk credentials the server no longer takes: the message box says so, and the click does not
    ''' end in an exception.</summary>
    <Fact>
    Public Sub RelayDeviceManagerWithStaleKioskLoginSaysSo()
        OnUIThread(Sub()
                       Dim admin = OpenAdmin()
                       g_adminUser = New DAEIOBoard.BasicData.BDLoginCheck With {.UserSys = 1}
                       g_Password = "changed since"
                       admin.SelectTabPage(frmAdmin.AdminTabPages.DoorControl)
                       PumpUntil(Function() Not Member(Of BackgroundWorker)(admin, "bwLoadTabSettings").IsBusy)
                       Dim peripheralModule = Member(Of YesNoToggle)(admin, "chk_UsingPeripheralModule")
                       CallPrivate(peripheralModule, "On_Click", peripheralModule, EventArgs.Empty) ' the user turns it on
                       Press(admin, "btn_RelayDeviceMgr")
                       Assert.Contains(Kiosk.DialogsClosed, Function(d) d.Contains("Invalid username and password"))
                       NoDialogs("Invalid username and password")
                   End Sub)
    End Sub

    ''' <summary>
    ''' The guest sign-in alert's custom list shows each person's status, one with none among them, and ticks the saved
    ''' people, and under each group its members, one in two groups under both (one of group 12 alone is not under group 2);
    ''' the background editor's No Image is offered once Browse has put a picture in an empty slot.
    ''' </summary>
    <Fact>
    Public Sub AlertListAndBackgroundEditorOfferWhatIsThere()
        OnUIThread(Sub()
                       SeedEmployee(10, "E10", "Ann", "Host")
                       SeedEmployee(11, "E11", "Bob", "Other")
                       Seed("INSERT INTO StatusHistory (StatusHistorySys, ContactSys, StatusSys, DateUpdated) VALUES (1, 10, 1, @d); UPDATE Users SET StatusHistorySys = 1 WHERE UserSys = 10; UPDATE Statuses SET ColorCode = '00C000'", "@d", Date.Now)
                       Seed("INSERT INTO Groups (GroupSys, OrganizationSys, GroupName) VALUES (2, 1, 'Desk'), (12, 1, 'Night'); INSERT INTO GroupUsers (GroupSys, ContactSys) VALUES (2, 10), (12, 10), (12, 11)")
                       Using alertList As New frmGuestSignInAlertList(New List(Of Integer) From {11})
                           alertList.Show()
                           Dim users = Member(Of MultipleUsersUC)(alertList, "MultipleUsersUC1")
                           PumpUntil(Function() users.IsInitialized AndAlso Not users.IsBusy AndAlso alertList.ContactToSeeList.Count > 0, 3000)
                           Dim people = Function(group As Integer) Member(Of HelperLibrary.TreeList.TreeListView)(users, "tlvUsers").Nodes.Cast(Of HelperLibrary.TreeList.Node)().Single(Function(n) n.Id = group).Nodes.Cast(Of HelperLibrary.TreeList.Node)().
                                                                   Select(Function(n) String.Join(" ", Member(Of HelperLibrary.TreeList.Cell())(n, "Cells").Select(Function(c) c.Caption)))
                           Assert.Equal({"Host Ann In", "Other Bob "}, people(0))
                           Assert.Equal({"Host Ann In"}, people(2))
                           Assert.Equal({"Host Ann In", "Other Bob "}, people(12))
                           Assert.Equal({11}, alertList.ContactToSeeList)
                       End Using

                       Dim picture = IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "background.png")
                       Using image As New Drawing.Bitmap(32, 24)
                           image.Save(picture, Drawing.Imaging.ImageFormat.Png)
                       End Using
                       Dim slot As New DataTable
                       slot.Columns.AddRange({New DataColumn("Image", GetType(Object)), New DataColumn("OriginalImage", GetType(Object)), New DataColumn("Opacity", GetType(Integer)), New DataColumn("UseDefaultLogo", GetType(Boolean))})
                       Using editor As New frmAddEditBackground(GlobalMessages.Backgrounds.None, "Main") With {.BackgroundOption = slot.Rows.Add(Nothing, Nothing, 100, False)}
                           editor.Show()
                           Dim noImage = Member(Of Button)(editor, "cmdNoImage")
                           Assert.False(noImage.Enabled)
                           Browse(Member(Of Button)(editor, "btnBrowse"), picture)
                           Assert.True(noImage.Enabled)
                       End Using
                       NoDialogs()
                   End Sub)
    End Sub

    ''' <summary>Presses a Browse button and answers its file dialog as a user does: types the file's path and presses Open (Kiosk's
    ''' guard, which closes any dialog, waits meanwhile).</summary>
    Private Sub Browse(button As Button, path As String)
        Dim guard = CType(GetType(Kiosk).GetProperty("dialogGuard", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Static).GetValue(Nothing), Timer)
        Dim answer As New Timer With {.Interval = 10}
        AddHandler answer.Tick, Sub()
                                    Dim dialog = Application.OpenForms.Cast(Of Form)().FirstOrDefault(Function(f) f.Visible AndAlso f.GetType().Name = "DialogForm")
                                    If dialog Is Nothing Then Return
                                    answer.Dispose()
                                    Dim boxes = Descendants(dialog)
                                    boxes.OfType(Of ComboBox)().First(Function(c) c.DropDownStyle = ComboBoxStyle.DropDown).Text = path
                                    boxes.OfType(Of Button)().First(Function(b) b.Text.Replace("&", "") = "Open").PerformClick()
                                End Sub
        guard.Stop()
        Try
            answer.Start()
            button.PerformClick()
        Finally
            guard.Start()
        End Try
    End Sub

    Private Function Descendants(c As Control) As IEnumerable(Of Control)
        Return c.Controls.Cast(Of Control)().SelectMany(Function(x) {x}.Concat(Descendants(x)))
    End Function

End Class
