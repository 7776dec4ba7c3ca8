' Presents the kiosk's guest sign-in screen. It fills a language list from registry subkeys
' matched against the available locales, applies localized text to its controls and starts an
' inactivity countdown. Sign-in can start from the sign-in button, a parsed ID card, form
' activation after a card swipe has supplied a name, or the language button. Every one of these
' paths goes through cmdGuestSignIn_Click, which marks the user as a guest, locks the buttons and
' runs bwLoadGuestQuestions in the background. The worker's completion handler then moves to the
' next guest page, falls back to the main screen on a lost connection, or shows the error and
' re-enables sign-in.
Imports DAEIOBoard

Public Class frmGuestLogin

    ''' <summary>
    ''' Format text with a "Language" heading and a {0} placeholder on a second line; in this class
    ''' it only appears in the verbose log written when the question load fails.
    ''' </summary>
    Private langFormat As String = "Language" & vbNewLine & "{0}"
    ''' <summary>
    ''' Countdown, in timeout-timer ticks, for how long the scan error text stays in
    ''' lblScanYourIDOrPressSignInToBegin: -1 means no error is showing, 0 means restore the normal
    ''' prompt on the next tick, and DisplayInvalidScanMessage sets it to 10.
    ''' </summary>
    Private errorDisplayTicks As Integer = -1

    ''' <summary>
    ''' Leaves the sign-in screen. Alt+F4 and a click on the hidden back panel also route here, so
    ''' all three clear the shared GuestLoginForm reference before navigating.
    ''' </summary>
    Private Sub cmdBack_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdBack.Click
        Try

            GuestLoginForm = Nothing

            ResetLocalization() ' resets the localization to Default

            GoBack()

        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Chooses where Back leads: if the startup form setting is guest or visitor login (compared
    ''' after ToLower, so "Guest Login" matches) and guest login is enabled, the main screen is
    ''' loaded through o.LoadForm; otherwise the default main screen is shown.
    ''' </summary>
    Private Sub GoBack()

        If g_StartUpForm <> Nothing AndAlso g_StartUpForm IsNot "" Then
            If (g_StartUpForm.ToLower = "guest login" OrElse g_StartUpForm.ToLower = "visitor login") AndAlso g_GuestLoginEnabled Then
                o.LoadForm.MainScreen(False, Me)
                ' Returning here keeps the default main screen from also being shown.
                Exit Sub
            End If
        End If

        ShowDefaultMainScreen(False, False, Me, False)

    End Sub

    ''' <summary>
    ''' Single entry point for starting a guest sign-in, called by the button, the language button,
    ''' ID card parsing and form activation. It disables the sign-in and language buttons before
    ''' starting the background question load; only the worker's non-connection error path
    ''' re-enables sign-in.
    ''' </summary>
    Private Sub cmdGuestSignIn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdGuestSignIn.Click
        Try
            ' Whoever signs in here is a visitor, as the document reader's sign-in marks them (the form's load logged off).
            o.CurrentUser.Guest = True

            Me.cmdGuestSignIn.Text = GlobalMessages.GetText(GlobalMessages.LabelMessages.GuestSignInLoading)
            ' Gives click feedback by switching to WhiteSmoke, but a transparent skin stays
            ' transparent.
            Me.cmdGuestSignIn.BackColor = IIf(Me.cmdGuestSignIn.BackColor <> Color.Transparent, Color.WhiteSmoke, Color.Transparent)
            Me.cmdGuestSignIn.Enabled = False

            Me.cmdLanguageSelect.Enabled = False

            ' The sender's text is used only for logging; callers inside this class pass either
            ' cmdGuestSignIn or the language button's own sender.
            Dim btn As Button = CType(sender, Button)

            Log.WriteLine("[VERBOSE]: " & Now.ToString & " - " & Me.Text & " - " & System.Reflection.MethodInfo.GetCurrentMethod.Name &
                          String.Format(":Button Option: {0} Secondary Language: {1}", If(btn IsNot Nothing, btn.Text, Nothing), g_SecondaryLanguage) &
                          String.Format(" Active Localization: {0};", g_ActiveLocalization))

            ' RunWorkerAsync throws if the worker is already running, so a repeated call while
            ' loading only logs that the load is busy.
            If Not Me.bwLoadGuestQuestions.IsBusy Then

                bwLoadGuestQuestions.RunWorkerAsync()

            Else

                Log.WriteLine("[VERBOSE]: " & Now.ToString & " -  - " & System.Reflection.MethodInfo.GetCurrentMethod.Name &
                              String.Format(": Button Option: {0} ", If(btn IsNot Nothing, btn.Text, Nothing)) &
                              String.Format(" Load Guest Questions Is Busy: {0}; Loading...", bwLoadGuestQuestions.IsBusy))
            End If

            ' Closes any background webcam form as the page is about to change; errors are
            ' swallowed so they can't undo a sign-in that has already started.
            If WebcamInBackgroundForm IsNot Nothing Then
                Try
                    WebcamInBackgroundForm.closeFormAndCamera()
                Catch ex As Exception
                End Try
            End If

        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Delegates sign-out to o.LoadForm with this form as the owner, then drops the shared
    ''' reference to this form.
    ''' </summary>
    Private Sub cmdGuestSignOut_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdGuestSignOut.Click
        Try

            o.LoadForm.GuestSignOut(Me)

            GuestLoginForm = Nothing

        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Runs on every activation, not only the first. When a card swipe with the CR5400 setting has
    ''' filled both first and last name, sign-in starts without a button press. Load uses the
    ''' inverse test to decide on logging off, so that name survives until this point.
    ''' </summary>
    Private Sub frmGuestLogin_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Activated

        Try

            If Not String.IsNullOrWhiteSpace(o.CurrentUser.FirstName) AndAlso Not String.IsNullOrWhiteSpace(o.CurrentUser.LastName) AndAlso _
                g_CardSwiped AndAlso g_enableCR5400 Then
                ' could be using the face login, so sign user in
                cmdGuestSignIn_Click(cmdGuestSignIn, EventArgs.Empty)
            End If

        Catch ex As Exception
            Log.WriteLine(ex)
        End Try

    End Sub

    ''' <summary>
    ''' Setup order: wait for locales and fill the language list, log off any previous user unless a
    ''' swiped name is present, resize and localize controls, apply visibility settings, start the
    ''' countdown, then subscribe to the ID card events that FormClosed removes.
    ''' </summary>
    Private Sub frmGuestLogin_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Try
            DoubleBuffered = True

            Log.WriteLine("Loading GuestLogin Form")

            LoadLocalizations()

            ' Don't clear guest info if user is already logged in as a guest

            If String.IsNullOrWhiteSpace(o.CurrentUser.FirstName) OrElse String.IsNullOrWhiteSpace(o.CurrentUser.LastName) OrElse _
          Not g_CardSwiped OrElse Not g_enableCR5400 Then

                ' Any one missing piece (a blank first or last name, no card swipe, or CR5400 off)
                ' logs off the previous session, so stale user data isn't carried into this
                ' guest's sign-in.
                LogOff(True)

            End If

            globalClass.ResizeFormControls(Me, 16.0F)

            ' add any settings here...
            GlobalMessages.ApplySettings(GlobalMessages.LabelMessages.WelcomeGuest, lblWelcome, True)
            GlobalMessages.ApplySettings(GlobalMessages.LabelMessages.CounterLabel, lblFormTimeout, False)
            GlobalMessages.ApplySettings(GlobalMessages.ButtonMessages.GuestLoginInBack, cmdBack, True)
            GlobalMessages.ApplySettings(GlobalMessages.LabelMessages.Scanning, lblScanning, True)
            GlobalMessages.ApplySettings(GlobalMessages.LabelMessages.ScanYourIDOrPressSignInToBegin, lblScanYourIDOrPressSignInToBegin, True)

            ' Centres the badge button, e.g. a form 1024 wide and a button 200 wide give Left =
            ' 512 - 100 = 412.
            cmdAssignBadge.Left = (Width / 2) - (cmdAssignBadge.Width / 2)
            GlobalMessages.ApplySettings(GlobalMessages.ButtonMessages.GuestAssignBadge, cmdAssignBadge, True)

            ' The scan prompt shows only when the ID scanner is enabled and has a source name; a
            ' source name beginning with "[" hides it as well.
            lblScanYourIDOrPressSignInToBegin.Visible = (g_EnableIDCardScanner AndAlso Not String.IsNullOrWhiteSpace(g_IDCardScannerSourceName) AndAlso Not g_IDCardScannerSourceName.StartsWith("["))
            lblScanning.Visible = False

            ' The back panel takes the back button's position and size so it can stand in for the
            ' button when the button is hidden (see pnlBack_Click); a zero or negative coordinate
            ' leaves the panel's own value for that axis.
            If cmdBack.Left > 0 Then pnlBack.Left = cmdBack.Left
            If cmdBack.Top > 0 Then pnlBack.Top = cmdBack.Top
            pnlBack.Width = cmdBack.Width
            pnlBack.Height = cmdBack.Height

            ' A welcome text colour with alpha 0 would draw nothing, so the label is hidden
            ' outright.
            If lblWelcome.ForeColor.A = 0 Then
                lblWelcome.Visible = False
            End If

            cmdGuestSignOut.Visible = g_GuestSignOutEnabled

            cmdBack.Visible = Not g_GuestSignInHideBackButton
            cmdLanguageSelect.Visible = g_GuestShowLanguageButton
            cmdAssignBadge.Visible = g_GuestAssignBadgeEnabled

            o.LoadForm.MainBackground(Me)

            GlobalMessages.ApplySettings(GlobalMessages.ButtonMessages.SignIn, cmdGuestSignIn, True)
            GlobalMessages.ApplySettings(GlobalMessages.ButtonMessages.SignOut, cmdGuestSignOut, True)

            cmdAssignBadge.Visible = g_GuestAssignBadgeEnabled

            GlobalMessages.ApplySettings(GlobalMessages.ButtonMessages.LanguageList, lstLanguages, True)
            GlobalMessages.ApplySettings(GlobalMessages.ButtonMessages.LanguageSelect, cmdLanguageSelect, True)
            StartTimer()
            ' Subscribed after the controls are configured; FormClosed removes both handlers so
            ' later scanner events no longer reach this form.
            AddHandler IDCardParsed, AddressOf Main_IDCardParsed
            AddHandler IDCardScannerDeviceStateChanged, AddressOf Main_IDCardScannerDeviceStateChanged

            ' If the Webcam is open, close it before updating the form
            If WebcamInBackgroundForm IsNot Nothing Then
                Try
                    WebcamInBackgroundForm.closeFormAndCamera()
                Catch ex As Exception
                End Try
            End If

            ' If the GuestPictureWebcam is open, close it before updating the form
            If GuestPictureWebcamForm IsNot Nothing Then
                Try
                    GuestPictureWebcamForm.CloseMyself(200)
                Catch ex As Exception
                End Try
            End If

        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Fills lstLanguages with one row per registry localization subkey that matches an available
    ''' locale, then inserts the default locale at the top. The language button is hidden when the
    ''' feature is off, the key is missing or the key has no subkeys.
    ''' </summary>
    Private Sub LoadLocalizations()

        Try

            If Not g_localesLoaded Then

                Dim lookup As Integer = 0
                ' Polls up to 20 times at 100 ms, i.e. at most 2 seconds on the calling thread,
                ' for the locales to be loaded; if they still aren't, the method continues with
                ' whatever colAvailableLocales holds.
                Do While lookup < 20 AndAlso Not g_localesLoaded
                    lookup += 1
                    Threading.Thread.Sleep(100)
                Loop

            End If

            Log.WriteLine("[VERBOSE]: " & Now.ToString & " - " & Me.Text & " - " & System.Reflection.MethodInfo.GetCurrentMethod.Name & ": Starting")

            If Not g_GuestShowLanguageButton Then
                ' ' We don't want to show the language button
                ' ' so we will exit out here.
                Me.cmdLanguageSelect.Visible = False
                Exit Sub
            End If

            Dim regKey As Microsoft.Win32.RegistryKey
            Dim localizationKeys() As String
            Dim locale_Renamed As BasicData.BDLocale
            Dim row_Renamed As ListViewItem

            ' OpenSubKey on Registry.CurrentUser takes a path relative to that hive, so the hive
            ' prefix is stripped from the full path; it returns Nothing when the key doesn't
            ' exist.
            regKey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey("HKEY_CURRENT_USER\Software\Sytaria\EIOBoardKiosk\Localization\".Replace("HKEY_CURRENT_USER\", ""))

            If regKey Is Nothing Then
                ' No "Localization" Key Exists, we'll just exit this function.
                Me.cmdLanguageSelect.Visible = False
                Exit Sub
            End If

            ' Only the subkey names are needed, so the key is closed as soon as they are read.
            localizationKeys = regKey.GetSubKeyNames
            regKey.Close()

            If localizationKeys.Length > 0 Then

                ' Loop Through all Localizations
                For Each identifier As String In localizationKeys

                    ' Get Locale from the identifier (Tag)
                    locale_Renamed = GetLocaleFromIdentifier(identifier)

                    ' Create Item
                    If locale_Renamed IsNot Nothing Then
                        row_Renamed = New ListViewItem
                        row_Renamed.Text = locale_Renamed.ToString

                        ' Set Tag to Locale
                        row_Renamed.Tag = locale_Renamed

                        ' Checks the row of the currently active localization so the list shows
                        ' the current choice.
                        row_Renamed.Checked = locale_Renamed.Equals(g_ActiveLocalization)

                        ' Add to list.
                        Me.lstLanguages.Items.Add(row_Renamed)
                    End If


                Next

                ' Add the default localization.
                locale_Renamed = CType(colAvailableLocales(CStr(1)), BasicData.BDLocale)
                ' The default locale is the entry under key "1" in colAvailableLocales. It goes at
                ' index 0 and is checked only when no localization is active; ApplyNewLocale
                ' stores Nothing for a locale with LocaleSys 1.
                row_Renamed = New ListViewItem
                row_Renamed.Text = locale_Renamed.ToString
                row_Renamed.Tag = locale_Renamed
                row_Renamed.Checked = (g_ActiveLocalization Is Nothing)
                Me.lstLanguages.Items.Insert(0, row_Renamed)

                Log.WriteLine("[VERBOSE]: " & Now.ToString & " - " & Me.Text & " - " & System.Reflection.MethodInfo.GetCurrentMethod.Name & ": End - " & locale_Renamed.ToString)

            Else

                Me.cmdLanguageSelect.Visible = False

            End If

        Catch ex As Exception
            Log.WriteLine(ex)
        End Try

    End Sub

    ''' <summary>
    ''' Linear search of colAvailableLocales for the locale whose localeIdentifier equals the subkey
    ''' name, using case-sensitive String.Equals. It returns Nothing when there is no match or when
    ''' the loop throws, and LoadLocalizations then skips that subkey.
    ''' </summary>
    Private Function GetLocaleFromIdentifier(ByVal identifier As String) As BasicData.BDLocale

        Dim locale As BasicData.BDLocale

        Try

            For Each locale In colAvailableLocales

                Log.WriteLine("[VERBOSE]: " & Now.ToString & " - " & Me.Text & " - " & System.Reflection.MethodInfo.GetCurrentMethod.Name & ": identifier - " & identifier)

                If locale.localeIdentifier.Equals(identifier) Then
                    Return locale
                End If

            Next

        Catch ex As Exception
            Log.WriteLine(ex)
        End Try

        Return Nothing

    End Function

    ''' <summary>
    ''' Alt+F4 runs the same logic as the Back button, including clearing the form reference and
    ''' resetting the localization.
    ''' </summary>
    Private Sub frmGuestLogin_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        Try

            If e.Alt AndAlso e.KeyCode = Keys.F4 Then
                cmdBack_Click(sender, e)
            End If

        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub

    ''' <summary>
    ''' With the back button hidden, the panel in its place acts as an invisible back button, but
    ''' only when the hidden-back-clickable setting is also on.
    ''' </summary>
    Private Sub pnlBack_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles pnlBack.Click
        If g_GuestSignInHideBackButton AndAlso g_GuestSignInHiddenBackClickable Then
            cmdBack_Click(sender, e)
        End If
    End Sub

    ''' <summary>
    ''' When the keystroke setting is on, Ctrl+F4 closes the form directly; returning True marks the
    ''' key as handled so no other processing sees it.
    ''' </summary>
    Protected Overrides Function ProcessCmdKey(ByRef msg As System.Windows.Forms.Message, ByVal keyData As System.Windows.Forms.Keys) As Boolean

        If g_GuestKeyStroketoOpenMainScreen AndAlso keyData = (Keys.Control Or Keys.F4) Then
            Me.Close()
            Return True
        Else
            Return MyBase.ProcessCmdKey(msg, keyData)
        End If

    End Function

    ''' <summary>
    ''' Runs on a worker thread. After loading the questions it rethrows any exception the data
    ''' layer stored, so the failure reaches RunWorkerCompleted as e.Error.
    ''' </summary>
    Private Sub bwLoadGuestQuestions_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles bwLoadGuestQuestions.DoWork

        o.LoadForm.LoadGuestLoginQuestions()

        Dim lclDataTypeFormats As Generic.List(Of BasicData.BDDataTypeFormats) = DataTypeFormatsList
        ' We don't check for null here because the lists returned could be empty.  An empty list means 
        ' there where no questions found.

        If Not o.DataAccess.exFromLoadSQL Is Nothing Then
            Throw o.DataAccess.exFromLoadSQL
        End If

        ' Starts the main screen's label-print worker only if it is idle, since starting a busy
        ' BackgroundWorker throws.
        If Not MainScreenForm.bwPrintLabel.IsBusy Then
            MainScreenForm.bwPrintLabel.RunWorkerAsync()
        End If

        ' If using a ID card Reader get its info here if not null
        If o.CurrentUser.IDCardParsedData IsNot Nothing Then
            Threading.Thread.Sleep(1000) ' Let subsquent delegates finish
        End If

    End Sub

    ''' <summary>
    ''' Finishes a sign-in attempt on the UI thread. A lost connection returns to the default main
    ''' screen, other errors are shown and allow a retry, and a non-empty question list moves on to
    ''' the next guest page.
    ''' </summary>
    Private Sub bwLoadGuestQuestions_RunWorkerCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bwLoadGuestQuestions.RunWorkerCompleted

        Try
            If Me.IsDisposed Then Exit Sub

            ' If this runs off the UI thread, it re-posts itself through BeginInvoke with the same
            ' arguments and returns.
            If Me.InvokeRequired Then
                Me.BeginInvoke(New ComponentModel.RunWorkerCompletedEventHandler(AddressOf bwLoadGuestQuestions_RunWorkerCompleted), New Object() {sender, e})
                Exit Sub
            End If

            Me.UseWaitCursor = False

            If e.Error IsNot Nothing Then
                Log.WriteLine(e.Error)

                ' On a lost connection it flags the interruption and schedules the main screen's
                ' offline cache check once after the configured interval (period -1 means no
                ' repeat). It then leaves for the default main screen.
                If DABoard.IsConnectionLostException(e.Error) Then
                    g_ConnectionInteruption = True
                    Log.WriteLine(String.Format("[{0}]Connection error: GuestLogin LoadGuestQuestions returned nothing", DateTime.Now.ToString))
                    MainScreenForm.tmrOfflineCacheCheck.Change(g_CheckConnectionInterval, -1L)
                    ShowDefaultMainScreen(False, False, Me, False)

                Else

                    Log.WriteLine("[VERBOSE]: " & Now.ToString & " - " & Me.Text & " - " & System.Reflection.MethodInfo.GetCurrentMethod.Name & String.Format(": Secondary Language: {0}; ", g_SecondaryLanguage) &
                              String.Format("Active Localization: {0}; lang Format: {1}", g_ActiveLocalization, langFormat))

                    AdvMessageBox.Show(e.Error)

                    ' Clears the stored exception so the next load isn't failed by the same error,
                    ' then restores the sign-in text and enables the button for a retry.
                    o.DataAccess.exFromLoadSQL = Nothing

                    GlobalMessages.ApplySettings(GlobalMessages.ButtonMessages.SignIn, cmdGuestSignIn, True)
                    cmdGuestSignIn.Enabled = True
                End If

            Else

                ' Navigation happens only when at least one question was loaded; with Nothing or
                ' an empty list this handler does nothing more.
                If Not g_BDGuestLoginQuestions Is Nothing AndAlso g_BDGuestLoginQuestions.Count <> 0 Then

                    ' ' If cancelled, stop here
                    If e.Cancelled Then
                        Exit Sub
                    End If

                    ' redirect to next page
                    o.LoadForm.GuestNextButton(Me)

                    ' Drops the shared reference once navigation to the next page has been
                    ' requested.
                    GuestLoginForm = Nothing

                End If

            End If

        Catch ex As Exception
            Log.WriteLine(ex)
        End Try

    End Sub

    ''' <summary>
    ''' Uses a parsed ID card only if it has a non-blank full name. It copies the parsed data, name,
    ''' date of birth and employee ID into o.CurrentUser, shows the welcome text plus the name (with
    ''' a second line for the DOB label and short date when known), then starts sign-in as if the
    ''' button were pressed.
    ''' </summary>
    Private Sub Main_IDCardParsed(ByVal sender As Object, ByVal e As HelperLibrary.EventArgs(Of Sytaria.IDCheck.SytariaIDParser))

        Try
            If Me.IsDisposed Then Exit Sub

            If Me.InvokeRequired Then
                ' Re-posts the call to the UI thread with the same arguments, because the scanner
                ' event can arrive on another thread.
                Me.BeginInvoke(New EventHandler(AddressOf Main_IDCardParsed), New Object() {sender, e})
                Exit Sub
            End If

            If e IsNot Nothing AndAlso e.Tag IsNot Nothing AndAlso Not String.IsNullOrWhiteSpace(e.Tag.FirstNameLastName) Then
                ' store the object so another form can act on it
                o.CurrentUser.IDCardParsedData = e.Tag
                o.CurrentUser.GuestName = e.Tag.FirstNameLastName
                If e.Tag.DateOfBirth.HasValue Then
                    o.CurrentUser.GuestDOB = e.Tag.DateOfBirth.Value
                End If

                ' save employee ID as UserID
                If Not String.IsNullOrWhiteSpace(e.Tag.EmployeeID) Then
                    o.CurrentUser.UserID = e.Tag.EmployeeID
                End If

                ' display name on screen
                Me.lblWelcome.Text = String.Format("{0} {1}", GlobalMessages.GetText(GlobalMessages.LabelMessages.WelcomeFullName), e.Tag.FirstNameLastName)
                If e.Tag.DateOfBirth.HasValue Then Me.lblWelcome.Text = String.Format("{0}{1}{2}: {3}", Me.lblWelcome.Text, vbNewLine, GlobalMessages.GetText(GlobalMessages.LabelMessages.DOB), e.Tag.DateOfBirth.Value.ToShortDateString)

                cmdGuestSignIn_Click(cmdGuestSignIn, EventArgs.Empty)

            End If


        Catch ex As Exception
            Log.WriteLine(ex)
        End Try

    End Sub

    ''' <summary>
    ''' Shows lblScanning only while the scanner reports the Scanning state and refreshes its
    ''' localized text when scanning starts; any other state hides it.
    ''' </summary>
    Private Sub Main_IDCardScannerDeviceStateChanged(ByVal sender As Object, ByVal e As HelperLibrary.EventArgs(Of TwainDotNet.DeviceState))
        ' ' Fired when document scanner is scanning
        Try
            If Me.IsDisposed Then Exit Sub

            If e IsNot Nothing Then
                If e.Tag = TwainDotNet.DeviceState.Scanning Then
                    lblScanning.Text = GlobalMessages.GetText(GlobalMessages.LabelMessages.Scanning)
                End If
                lblScanning.Visible = e.Tag = TwainDotNet.DeviceState.Scanning
            End If

        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Stopping the ID card monitor has its own Try, so a failure there is logged and the event
    ''' handlers are still removed.
    ''' </summary>
    Private Sub frmGuestLogin_FormClosed(sender As Object, e As FormClosedEventArgs) Handles MyBase.FormClosed
        Try
            Try
                StopMonitoringIdCardScanner()
            Catch ex As Exception
                Log.WriteLine(ex)
            End Try

            RemoveHandler IDCardParsed, AddressOf Main_IDCardParsed
            RemoveHandler IDCardScannerDeviceStateChanged, AddressOf Main_IDCardScannerDeviceStateChanged

        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Starts card-scanner monitoring once the form is visible. Until then each tick returns early
    ''' with the timer still running; the first visible tick stops the timer, so monitoring starts
    ''' only once.
    ''' </summary>
    Private Sub tmrLateLoading_Tick(sender As Object, e As EventArgs) Handles tmrLateLoading.Tick
        Try
            If Me.IsDisposed OrElse Not Me.Visible Then Exit Sub

            tmrLateLoading.Stop()

            ' ' start monitoring ID card scanner for input
            ' ' after letting page load completely
            StartMonitoringIdCardScanner()

        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Applies the picked language, leaves only the clicked row checked, restores the language
    ''' button text and hides the list again.
    ''' </summary>
    Private Sub ctLanguagePicker_ItemClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ListViewItemSelectionChangedEventArgs) Handles lstLanguages.ItemSelectionChanged

        Dim locale_Renamed As BasicData.BDLocale

        Try

            locale_Renamed = CType(e.Item.Tag, BasicData.BDLocale)

            Log.WriteLine("[VERBOSE]: " & Now.ToString & " - " & Me.Text & " - " & System.Reflection.MethodInfo.GetCurrentMethod.Name & ": " & locale_Renamed.ToString)

            Me.ApplyNewLocale(locale_Renamed)

            ' Reset Other Items Checked.
            For Each item As System.Windows.Forms.ListViewItem In Me.lstLanguages.Items
                item.Checked = False
            Next

            e.Item.Checked = True

            GlobalMessages.ApplySettings(GlobalMessages.ButtonMessages.LanguageSelect, cmdLanguageSelect, True)
            Me.lstLanguages.Visible = False

        Catch ex As Exception
            Log.WriteLine(ex)
        End Try

    End Sub

    ''' <summary>
    ''' Switches the active localization and re-applies localized text to every control on this
    ''' form. A locale with LocaleSys 1 is stored as Nothing, which the form treats as the default.
    ''' The staff question cache is cleared only when the choice actually changes; the control texts
    ''' are refreshed either way.
    ''' </summary>
    Private Sub ApplyNewLocale(selectedLocale As BasicData.BDLocale)

        Try

            Log.WriteLine("[VERBOSE]: " & Now.ToString & " - Form: " & Me.Text & " - " & System.Reflection.MethodInfo.GetCurrentMethod.Name &
                          ": Selected Locale - " & selectedLocale.ToString)

            ' Check to see if we are setting to the default localization
            If Not selectedLocale.Equals(g_ActiveLocalization) Then

                ' The default localization is really just no localization
                If selectedLocale.LocaleSys = 1 Then
                    g_ActiveLocalization = Nothing
                Else
                    g_ActiveLocalization = selectedLocale

                End If

                ' * we are selecting a different kind of localization
                ' clear cache so that new localization can be pulled
                g_BDStaffLoginQuestionsCache = Nothing

                Log.WriteLine("[VERBOSE]: " & Now.ToString & " - Form: " & Me.Text & " - " & System.Reflection.MethodInfo.GetCurrentMethod.Name & ": clear cache so that new localization can be pulled")

            End If

            ' ' ' Begin Setting Localized Text

            GlobalMessages.ApplySettings(GlobalMessages.ButtonMessages.SignIn, cmdGuestSignIn, True)
            GlobalMessages.ApplySettings(GlobalMessages.ButtonMessages.SignOut, cmdGuestSignOut, True)
            GlobalMessages.ApplySettings(GlobalMessages.LabelMessages.WelcomeGuest, lblWelcome, True)
            GlobalMessages.ApplySettings(GlobalMessages.ButtonMessages.GuestLoginInBack, cmdBack, True)
            GlobalMessages.ApplySettings(GlobalMessages.LabelMessages.Scanning, lblScanning, True)
            GlobalMessages.ApplySettings(GlobalMessages.LabelMessages.ScanYourIDOrPressSignInToBegin, lblScanYourIDOrPressSignInToBegin, True)
            GlobalMessages.ApplySettings(GlobalMessages.LabelMessages.CounterLabel, lblFormTimeout, False)

        Catch ex As Exception
            Log.WriteLine(ex)
        End Try

    End Sub

    ''' <summary>
    ''' With no secondary language set (0 or less), the button just toggles the language list.
    ''' Otherwise it flips between the default locale (key "1") and the secondary one, e.g.
    ''' g_SecondaryLanguage = 3 with no active localization applies locale "3", and then starts
    ''' sign-in at once.
    ''' </summary>
    Private Sub cmdLanguageSelect_Click(sender As Object, e As EventArgs) Handles cmdLanguageSelect.Click

        Try

            ' Just show a list of Language, to select from.
            If g_SecondaryLanguage <= 0 Then

                Me.lstLanguages.Visible = Not lstLanguages.Visible

            Else

                If g_ActiveLocalization Is Nothing Then

                    ApplyNewLocale(CType(colAvailableLocales(CStr(g_SecondaryLanguage)), BasicData.BDLocale))

                Else

                    ApplyNewLocale(CType(colAvailableLocales(CStr(1)), BasicData.BDLocale))

                End If

                ' Also we will fire GuestSignInClick
                cmdGuestSignIn_Click(sender, e)

                Log.WriteLine("[VERBOSE]: " & Now.ToString & " - Form: " & Me.Text & " - " & System.Reflection.MethodInfo.GetCurrentMethod.Name)

            End If

        Catch ex As Exception
            Log.WriteLine(ex)
        End Try

    End Sub

    ''' <summary>
    ''' Opens badge enrollment for the configured guest user type and closes this form. When the
    ''' setting requires it, the admin password dialog is shown modally first and disposed straight
    ''' after, since ShowDialog does not dispose the form.
    ''' </summary>
    Private Sub cmdAssignBadge_Click(sender As Object, e As EventArgs) Handles cmdAssignBadge.Click

        Dim response As DialogResult

        Try

            If g_GuestRequirePasswordToAssignBadge Then

                Dim frmPassword As New frmEnterAdminPassword
                response = frmPassword.ShowDialog()
                frmPassword.Dispose()

            End If


            ' When no password is required, response keeps its default value, so the first
            ' condition alone lets enrollment proceed.
            If Not g_GuestRequirePasswordToAssignBadge OrElse response = Windows.Forms.DialogResult.OK Then

                o.LoadForm.CardEnrollment(CInt(g_GuestUserTypeOption))
                Me.Close()
            End If

        Catch ex As Exception
            Log.WriteLine(ex)
        End Try

    End Sub

    ''' <summary>
    ''' The countdown runs only when a timeout is configured, the startup form isn't guest or
    ''' visitor login, and the back button is visible. The remaining count is kept as the label's
    ''' text, which the tick handler parses back.
    ''' </summary>
    Private Sub StartTimer()

        If g_GuestQuestionTimeout > 0 AndAlso (g_StartUpForm Is Nothing OrElse (g_StartUpForm.ToLower <> "guest login" AndAlso g_StartUpForm.ToLower <> "visitor login")) AndAlso Not g_GuestSignInHideBackButton Then
            Me.lblFormTimeout.Text = CInt(g_GuestQuestionTimeout).ToString
            Me.lblFormTimeout.Visible = True
            Me.tmrFormTimeout.Enabled = True
        Else
            Me.lblFormTimeout.Visible = False
            Me.tmrFormTimeout.Enabled = False
        End If

    End Sub

    ''' <summary>
    ''' Each tick lowers the count shown in lblFormTimeout, e.g. "30" becomes "29"; at 0 or below
    ''' the timer stops and the default main screen is shown. The same tick drives the scan error:
    ''' errorDisplayTicks 10 lasts ten more ticks, then at 0 the normal prompt is restored and the
    ''' counter goes back to -1.
    ''' </summary>
    Private Sub tmrFormTimeout_Tick(sender As Object, e As EventArgs) Handles tmrFormTimeout.Tick

        Dim result As Integer = Integer.Parse(Me.lblFormTimeout.Text) - 1
        Me.lblFormTimeout.Text = result.ToString

        If result <= 0 Then
            StopTimer()
            ShowDefaultMainScreen(False, False, Me, False)
        End If

        If errorDisplayTicks > 0 Then
            errorDisplayTicks -= 1
        ElseIf errorDisplayTicks = 0 Then
            GlobalMessages.ApplySettings(GlobalMessages.LabelMessages.ScanYourIDOrPressSignInToBegin, lblScanYourIDOrPressSignInToBegin, True)
            errorDisplayTicks = -1
        End If

    End Sub

    Private Sub StopTimer()

        Me.lblFormTimeout.Visible = False
        Me.tmrFormTimeout.Enabled = False

    End Sub

    ''' <summary>
    ''' Restarts the countdown by rewriting the label text, since the tick handler reads the
    ''' remaining count from it; a mouse click on the form calls this.
    ''' </summary>
    Private Sub ResetTimer()

        Me.lblFormTimeout.Text = CStr(g_GuestQuestionTimeout)

    End Sub

    Private Sub frmGuestLogin_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles MyBase.MouseClick
        ResetTimer()
    End Sub

    ''' <summary>
    ''' Pauses the countdown while the base class's locked screen is up, so the form can't time out
    ''' behind it. Finally re-enables the timer only if it was running before, even when the base
    ''' call throws.
    ''' </summary>
    Public Overrides Function ShowLockedScreen() As System.Windows.Forms.DialogResult

        Dim isTimerEnabled As Boolean = Me.tmrFormTimeout.Enabled
        Dim result As System.Windows.Forms.DialogResult

        Try

            If isTimerEnabled Then
                Me.tmrFormTimeout.Enabled = False
            End If

            result = MyBase.ShowLockedScreen()

        Finally

            If isTimerEnabled Then
                Me.tmrFormTimeout.Enabled = True
            End If

        End Try

        Return result

    End Function

    ''' <summary>
    ''' Callable from any thread: it marshals to the UI thread, shows the face login error text in
    ''' the scan prompt label and sets errorDisplayTicks to 10, after which the timeout tick
    ''' restores the prompt. It does nothing once the form is disposed.
    ''' </summary>
    Public Sub DisplayInvalidScanMessage()
        If Not IsDisposed Then
            If InvokeRequired Then
                BeginInvoke(New Action(AddressOf DisplayInvalidScanMessage))
                Exit Sub
            End If
            GlobalMessages.ApplySettings(GlobalMessages.LabelMessages.FaceLoginError, lblScanYourIDOrPressSignInToBegin, True)
            errorDisplayTicks = 10
        End If
    End Sub

End Class
