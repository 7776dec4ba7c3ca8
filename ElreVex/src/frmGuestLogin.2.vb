' Runs a kiosk screen where a guest either presses sign-in or scans an ID card, then loads the
' guest login questions on a background worker and moves on to the next step. Load applies
' localized texts, fills the language list from the current user's registry, lays out the back
' panel, starts an idle countdown and subscribes to the shared ID-card events; FormClosed
' unsubscribes again. A parsed ID card fills the current user's guest name and birth date, then
' follows the same path as the sign-in button. Language changes swap the shared active
' localization, with Nothing standing for the locale whose LocaleSys is 1, and re-apply texts to
' the controls.
Imports System.Windows.Forms
Imports HelperLibrary
Imports System.Drawing
Imports System.Timers
Imports System.ComponentModel
Imports System.Threading
Imports ElreVex.GlobalMessages
Imports WpfUserControls
Imports DAEIOBoard.BasicData
Imports Sytaria.IDCheck
Imports TwainDotNet
Public Class frmGuestLogin
    Private langFormat As String = "Language" & vbCrLf & "{0}"

    ''' <summary>
    ''' Alt+F4 and a click on the hidden back panel also route here. The active localization is
    ''' cleared only after GoBack has run, so later screens fall back to the default texts.
    ''' </summary>
    Private Sub cmdBack_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdBack.Click
        Try
            Main.GuestLoginForm = Nothing
            GoBack()
            Main.g_ActiveLocalization = Nothing
        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub

    ''' <summary>
    ''' When the configured startup screen is the guest or visitor login itself and guest login is
    ''' enabled, returns through MainScreen. Every other case, including an empty startup setting,
    ''' uses the default main screen. The comparison is lower-cased, so "Guest Login" also matches.
    ''' </summary>
    Private Sub GoBack()
        If Not g_StartUpForm = Nothing AndAlso Not g_StartUpForm Is "" Then
            If g_StartUpForm.ToLower = "guest login" OrElse g_StartUpForm.ToLower = "visitor login" Then
                If g_GuestLoginEnabled = True Then
                    o.LoadForm.MainScreen(False, Me)
                    Exit Sub
                End If
            End If
        End If
        ShowDefaultMainScreen(False, False, Me, False)
    End Sub

    ''' <summary>
    ''' The button shows loading text and is disabled so a second press cannot start the worker
    ''' while it is busy, since RunWorkerAsync throws in that case. The button is re-enabled only on
    ''' the non-connection error path in RunWorkerCompleted. Errors from closing the background
    ''' webcam are swallowed so sign-in still proceeds.
    ''' </summary>
    Private Sub cmdGuestSignIn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdGuestSignIn.Click
        Try
            cmdGuestSignIn.Text = GetText(LabelMessages.GuestSignInLoading)
            cmdGuestSignIn.Enabled = False
            Me.bwLoadGuestQuestions.RunWorkerAsync()
            If Not WebcamInBackgroundForm Is Nothing Then
                Try
                    WebcamInBackgroundForm.closeFormAndCamera()
                Catch ex As Exception
                End Try
            End If
        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub

    Private Sub cmdGuestSignOut_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdGuestSignOut.Click
        Try
            o.LoadForm.GuestSignOut(Me)
            Main.GuestLoginForm = Nothing
        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub

    Private Sub frmGuestLogin_Activated(sender As Object, e As EventArgs) Handles Me.Activated
        Try
            ApplySettings(ButtonMessages.SignIn, Me.cmdGuestSignIn, True)
            ApplySettings(ButtonMessages.SignOut, Me.cmdGuestSignOut, True)
            Me.cmdAssignBadge.Visible = g_GuestAssignBadgeEnabled

            ApplySettings(ButtonMessages.LanguageList, Me.lstLanguages, True)
            ApplySettings(ButtonMessages.LanguageSelect, Me.cmdLanguageSelect, True)

            ' With a secondary language configured, the language button caption is rendered in the
            ' other language. The localization is switched for a moment and then restored. For
            ' example, with no active localization and g_SecondaryLanguage 2, the caption comes
            ' from locale 2; with a localization active, it comes from the default texts. IIf
            ' evaluates both branches, so the collection lookup runs even when a localization is
            ' active, and a failing lookup lands in the catch, which yields Nothing.
            If g_SecondaryLanguage > 0 Then
                Dim defaultLocale As BDLocale = g_ActiveLocalization
                Try
                    g_ActiveLocalization = IIf(g_ActiveLocalization IsNot Nothing, Nothing, colAvailableLocales.Item(g_SecondaryLanguage))
                Catch ex As Exception
                    g_ActiveLocalization = Nothing
                End Try
                ApplySettings(ButtonMessages.LanguageSelect, Me.cmdLanguageSelect, True)
                g_ActiveLocalization = defaultLocale
            End If

        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub


    Private Sub frmGuestLogin_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            Log.WriteLine("Loading GuestLogin Form")
            LoadLocalizations()
            globalClass.ResizeFormControls(Me, 16.0F)
            pnlBack.Location = New Point(10, Me.Height - cmdBack.Height - 10)

            ApplySettings(LabelMessages.WelcomeGuest, Me.lblWelcome, True)
            ApplySettings(LabelMessages.CounterLabel, Me.lblFormTimeout, False)
            ApplySettings(ButtonMessages.GuestLoginInBack, Me.cmdBack, True)
            ApplySettings(LabelMessages.Scanning, Me.lblScanning, True)
            ApplySettings(LabelMessages.ScanYourIDOrPressSignInToBegin, Me.lblScanYourIDOrPressSignInToBegin, True)
            Me.cmdAssignBadge.Left = (Me.Width / 2) - (Me.cmdAssignBadge.Width / 2)
            ApplySettings(ButtonMessages.GuestAssignBadge, Me.cmdAssignBadge, True)
            ' The scan prompt appears only when the scanner is enabled and its source name is
            ' non-blank and does not start with "[".
            Me.lblScanYourIDOrPressSignInToBegin.Visible = Main.g_EnableIDCardScanner AndAlso Not String.IsNullOrWhiteSpace(Main.g_IDCardScannerSourceName) AndAlso Not Main.g_IDCardScannerSourceName.StartsWith("[")
            Me.lblScanning.Visible = False

            ' The panel takes over the button's position where that position is positive and is
            ' sized 4 pixels larger than the button. The button is then reset to 0,0 within its
            ' container. pnlBack_Click relies on the panel staying clickable when the button is
            ' hidden.
            If cmdBack.Left > 0 Then
                pnlBack.Left = cmdBack.Left
            End If
            If cmdBack.Top > 0 Then
                pnlBack.Top = cmdBack.Top
            End If
            pnlBack.Width = cmdBack.Width + 4
            pnlBack.Height = cmdBack.Height + 4
            cmdBack.Left = 0
            cmdBack.Top = 0

            cmdGuestSignOut.Visible = g_GuestSignOutEnabled
            cmdBack.Visible = Not g_GuestSignInHideBackButton
            cmdLanguageSelect.Visible = g_GuestShowLanguageButton
            cmdAssignBadge.Visible = g_GuestAssignBadgeEnabled

            o.LoadForm.MainBackground(Me)
            ' The guest record is cleared before the countdown starts and before the ID-card
            ' events are subscribed, so a card parsed afterwards fills a fresh record.
            NewGuest()
            StartTimer()
            AddHandler Main.IDCardParsed, AddressOf Main_IDCardParsed
            AddHandler Main.IDCardScannerDeviceStateChanged, AddressOf Main_IDCardScannerDeviceStateChanged

            If Not WebcamInBackgroundForm Is Nothing Then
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
    ''' The language button is hidden when the language button is disabled, when the registry key is
    ''' missing, or when the key has no subkeys. Each subkey name is matched against the available
    ''' locales, and names with no match are skipped. Locale item 1 is always inserted at the top,
    ''' checked when no localization is active.
    ''' </summary>
    Private Sub LoadLocalizations()
        Try
            If Not g_GuestShowLanguageButton Then
                Me.cmdLanguageSelect.Visible = False
                Exit Sub
            End If
            ' The hive prefix is stripped because OpenSubKey on Registry.CurrentUser expects a
            ' path relative to that hive.
            Dim withoutHive = "HKEY_CURRENT_USER\Software\Sytaria\EIOBoardKiosk\Localization\".Replace("HKEY_CURRENT_USER\", "")
            Dim regkey As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey(withoutHive)

            If regkey Is Nothing Then
                'no subkey folder therefore no localization to load!
                Me.cmdLanguageSelect.Visible = False
                Exit Sub
            End If

            Dim subkeyNames() As String = regkey.GetSubKeyNames()
            regkey.Close()
            If subkeyNames.Length <= 0 Then
                Me.cmdLanguageSelect.Visible = False
                Exit Sub
            End If

            For Each id As String In subkeyNames

                Dim locale As BDLocale = GetLocaleFromIdentifier(id)
                If Not locale Is Nothing Then

                    Dim listItem As New ListViewItem
                    listItem.Text = locale.ToString()
                    listItem.Tag = locale
                    listItem.Checked = locale.Equals(g_ActiveLocalization)
                    lstLanguages.Items.Add(listItem)

                End If
            Next


            Dim enLocale As BDLocale = colAvailableLocales.Item(1)
            Dim enListItem As New ListViewItem
            enListItem.Text = enLocale.ToString()
            enListItem.Tag = enLocale
            enListItem.Checked = (g_ActiveLocalization Is Nothing)
            lstLanguages.Items.Insert(0, enListItem)
        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Linear search using case-sensitive String.Equals on localeIdentifier. Returns Nothing when
    ''' no locale matches or when the loop throws.
    ''' </summary>
    Private Function GetLocaleFromIdentifier(ByVal identifier As String) As BDLocale
        Try
            For Each locale As BDLocale In colAvailableLocales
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
    ''' Resets the listed guest fields to empty strings, zeros and Nothing so data from a previous
    ''' guest does not carry into a new sign-in.
    ''' </summary>
    Private Sub NewGuest()
        o.CurrentUser.GuestName = ""
        o.CurrentUser.UserSys = 0
        o.CurrentUser.ContactSys = 0
        o.CurrentUser.UserID = ""
        o.CurrentUser.GuestCompanySys = 0
        o.CurrentUser.GuestCompany = ""
        o.CurrentUser.StatusLocationSys = 0
        o.CurrentUser.StatusLocation = ""
        o.CurrentUser.GuestToSeeContactSys = 0
        o.CurrentUser.GuestToSeeName = ""
        o.CurrentUser.GuestDOB = Nothing
    End Sub

    Private Sub frmGuestLogin_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        Try
            If e.Alt AndAlso e.KeyCode = Keys.F4 Then
                cmdBack_Click(sender, e)
            End If
        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub

    Private Sub pnlBack_Click(sender As Object, e As EventArgs) Handles pnlBack.Click
        If g_GuestSignInHideBackButton AndAlso g_GuestSignInHiddenBackClickable Then
            cmdBack_Click(sender, e)
        End If
    End Sub

    ''' <summary>
    ''' Ctrl+F4 closes the form only when the keystroke setting is on. Returning True marks the key
    ''' as handled so it goes no further.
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
    ''' Runs on a worker thread. The load stores its failure in exFromLoadSQL instead of throwing,
    ''' so the failure is rethrown here to reach RunWorkerCompleted as e.Error. When card data is
    ''' present, the worker waits one second before completing.
    ''' </summary>
    Private Sub bwLoadGuestQuestions_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles bwLoadGuestQuestions.DoWork
        o.LoadForm.LoadGuestLoginQuestions()
        Dim get_load_all_like = DataTypeFormatsList 'ensure this is loaded here -- if a FormatType is not loaded DataTypesFormats list triggers a DB load which could be cause of the connection error during GuestSignIn
        If Not o.DataAccess.exFromLoadSQL Is Nothing Then Throw o.DataAccess.exFromLoadSQL
        If Not o.CurrentUser.IDCardParsedData Is Nothing Then Threading.Thread.Sleep(1000)
    End Sub

    Private Sub bwLoadGuestQuestions_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bwLoadGuestQuestions.RunWorkerCompleted
        Try
            If Me.IsDisposed Then Exit Sub
            ' The InvokeRequired check re-posts the call to the UI thread if it ever arrives on
            ' another thread, since the rest of the method touches controls.
            If Me.InvokeRequired Then
                BeginInvoke(New System.ComponentModel.RunWorkerCompletedEventHandler(AddressOf bwLoadGuestQuestions_RunWorkerCompleted), New Object() {sender, e})
                Exit Sub
            End If
            Me.UseWaitCursor = False
            If (e.Error IsNot Nothing) Then
                Log.WriteLine(e.Error)
                ' A lost connection sets the interruption flag and arms the offline-cache check to
                ' fire once after g_CheckConnectionInterval, because the Timeout.Infinite period
                ' means it does not repeat. It then leaves for the main screen. Other errors are
                ' shown, and the stored exception is cleared so the next attempt does not rethrow
                ' it. The sign-in button is then restored.
                If DAEIOBoard.DABoard.IsConnectionLostException(e.Error) Then
                    g_ConnectionInteruption = True
                    Log.WriteLine(String.Format("[{0}]Connection error: GuestLogin LoadGuestQuestions returned nothing", Date.Now.ToString))
                    MainScreenForm.tmrOfflineCacheCheck.Change(g_CheckConnectionInterval, Timeout.Infinite)
                    ShowDefaultMainScreen(False, False, Me, False)
                Else
                    AdvMessageBox.Show(e.Error)
                    o.DataAccess.exFromLoadSQL = Nothing
                    ApplySettings(ButtonMessages.SignIn, Me.cmdGuestSignIn, True)
                    Me.cmdGuestSignIn.Enabled = True

                End If
                Exit Sub
            End If

            ' With no questions loaded, or when the worker was cancelled, the method returns
            ' without moving on and without re-enabling the sign-in button.
            If g_BDGuestLoginQuestions Is Nothing OrElse g_BDGuestLoginQuestions.Count = 0 Then Exit Sub
            If e.Cancelled Then Exit Sub
            o.LoadForm.GuestNextButton(Me)
            'clear guest login questions
            Main.GuestLoginForm = Nothing
        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Raised from shared code, possibly off the UI thread, so the call is marshalled with
    ''' BeginInvoke. Scans with a blank name are ignored. Otherwise the welcome label shows the
    ''' welcome text plus the name, and a second line with the DOB label and short date when a birth
    ''' date exists. Sign-in then starts as if the button had been pressed.
    ''' </summary>
    Private Sub Main_IDCardParsed(sender As Object, e As EventArgs(Of SytariaIDParser))
        Try
            If Me.IsDisposed Then Exit Sub
            If Me.InvokeRequired Then
                BeginInvoke(New EventHandler(AddressOf Main_IDCardParsed), New Object() {sender, e})
                Exit Sub
            End If
            If e Is Nothing OrElse e.Tag Is Nothing OrElse String.IsNullOrWhiteSpace(e.Tag.FirstNameLastName) Then Exit Sub
            o.CurrentUser.IDCardParsedData = e.Tag
            o.CurrentUser.GuestName = e.Tag.FirstNameLastName
            If e.Tag.DateOfBirth.HasValue Then o.CurrentUser.GuestDOB = e.Tag.DateOfBirth.Value
            Me.lblWelcome.Text = String.Format("{0} {1}", GetText(LabelMessages.WelcomeFullName), e.Tag.FirstNameLastName)
            If e.Tag.DateOfBirth.HasValue Then
                Me.lblWelcome.Text = String.Format("{0}{1}{2}: {3}", Me.lblWelcome.Text, vbNewLine, GetText(LabelMessages.DOB), e.Tag.DateOfBirth.Value.ToShortDateString)
            End If
            cmdGuestSignIn_Click(Me, EventArgs.Empty)
        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub

    ''' <summary>
    ''' The scanning label is visible only while the device state is Transferring, and its text is
    ''' refreshed each time that state is entered.
    ''' </summary>
    Private Sub Main_IDCardScannerDeviceStateChanged(sender As Object, e As EventArgs(Of TwainDotNet.DeviceState))
        Try
            If Me.IsDisposed Then Exit Sub
            If e IsNot Nothing Then
                If e.Tag = TwainDotNet.DeviceState.Transferring Then
                    Me.lblScanning.Text = GetText(LabelMessages.Scanning)
                End If
                Me.lblScanning.Visible = e.Tag = TwainDotNet.DeviceState.Transferring
            End If
        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Stopping the scanner is wrapped separately so a failure there still lets both event handlers
    ''' be removed. Otherwise the shared events would keep calling into the closed form.
    ''' </summary>
    Private Sub frmGuestLogin_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        Try
            Try
                StopMonitoringIdCardScanner()
            Catch ex As Exception
                Log.WriteLine(ex)
            End Try
            RemoveHandler Main.IDCardParsed, AddressOf Main_IDCardParsed
            RemoveHandler Main.IDCardScannerDeviceStateChanged, AddressOf Main_IDCardScannerDeviceStateChanged
        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Scanner monitoring starts on the first tick at which the form is visible. Stopping the timer
    ''' makes it start only once, while a hidden form lets the timer keep ticking until the form is
    ''' shown.
    ''' </summary>
    Private Sub tmrLateLoading_Tick(sender As Object, e As EventArgs) Handles tmrLateLoading.Tick
        Try
            If Me.IsDisposed OrElse Not Me.Visible Then Exit Sub
            tmrLateLoading.Stop()
            StartMonitoringIdCardScanner()
        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Applies the locale of the item, leaves that item as the only checked entry, re-renders the
    ''' language button caption and hides the list.
    ''' </summary>
    Private Sub ctLanguagePicker_ItemClicked(sender As Object, e As ListViewItemSelectionChangedEventArgs) Handles lstLanguages.ItemSelectionChanged
        Try
            Dim selectedLocale As BDLocale = e.Item.Tag
            ApplyNewLocale(selectedLocale)
            For Each item As ListViewItem In lstLanguages.Items
                item.Checked = False
            Next
            e.Item.Checked = True
            ApplySettings(ButtonMessages.LanguageSelect, Me.cmdLanguageSelect, True)
            lstLanguages.Visible = False
        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Choosing the locale with LocaleSys 1 clears the localization to Nothing, matching the
    ''' default entry built in LoadLocalizations. Texts are re-applied even when the locale is
    ''' unchanged.
    ''' </summary>
    Private Sub ApplyNewLocale(ByVal selectedLocale As BDLocale)
        Try
            If Not selectedLocale.Equals(g_ActiveLocalization) Then
                If selectedLocale.LocaleSys = 1 Then
                    g_ActiveLocalization = Nothing
                Else
                    g_ActiveLocalization = selectedLocale
                End If
            End If

            ApplySettings(ButtonMessages.SignIn, Me.cmdGuestSignIn, True)
            ApplySettings(ButtonMessages.SignOut, Me.cmdGuestSignOut, True)
            ApplySettings(LabelMessages.WelcomeGuest, Me.lblWelcome, True)
            ApplySettings(ButtonMessages.GuestLoginInBack, Me.cmdBack, True)
            ApplySettings(LabelMessages.Scanning, Me.lblScanning, True)
            ApplySettings(LabelMessages.ScanYourIDOrPressSignInToBegin, Me.lblScanYourIDOrPressSignInToBegin, True)
            ApplySettings(LabelMessages.CounterLabel, Me.lblFormTimeout, False)

        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Without a secondary language, the button toggles the language list. With one, it flips
    ''' between the default locale and the secondary one and immediately starts sign-in. For
    ''' example, with g_SecondaryLanguage 3 and no active localization, locale 3 is applied before
    ''' loading the questions.
    ''' </summary>
    Private Sub cmdLanguageSelect_Click(sender As Object, e As EventArgs) Handles cmdLanguageSelect.Click
        Try
            If Not g_SecondaryLanguage > 0 Then
                lstLanguages.Visible = Not lstLanguages.Visible
            Else
                If g_ActiveLocalization Is Nothing Then
                    ApplyNewLocale(colAvailableLocales.Item(g_SecondaryLanguage))
                Else
                    ApplyNewLocale(colAvailableLocales.Item(1))
                End If
                cmdGuestSignIn_Click(sender, e)
            End If
        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub

    ''' <summary>
    ''' The password dialog is shown only when required, and disposed explicitly because a form
    ''' shown with ShowDialog is not disposed on close. When no password is required, OrElse
    ''' short-circuits, so the unset result is never checked.
    ''' </summary>
    Private Sub cmdAssignBadge_Click(sender As Object, e As EventArgs) Handles cmdAssignBadge.Click
        Try
            Dim passRequiredResult As DialogResult
            If g_GuestRequirePasswordToAssignBadge Then
                Dim formAsk = New frmEnterAdminPassword()
                passRequiredResult = formAsk.ShowDialog()
                formAsk.Dispose()
            End If
            If Not g_GuestRequirePasswordToAssignBadge OrElse passRequiredResult = Windows.Forms.DialogResult.OK Then
                o.LoadForm.CardEnrollment(g_GuestUserTypeOption)
                Me.Close()
            End If
        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub


    ''' <summary>
    ''' The countdown runs only when the timeout is positive, this form is not the startup screen,
    ''' and the back button is visible. For example, a timeout of 30 puts "30" in the label and
    ''' enables the timer.
    ''' </summary>
    Private Sub StartTimer()
        If Not Main.g_GuestQuestionTimeout <= 0 AndAlso Not LCase(g_StartUpForm) = "guest login" AndAlso Not LCase(g_StartUpForm) = "visitor login" AndAlso Not g_GuestSignInHideBackButton Then
            Me.lblFormTimeout.Text = Main.g_GuestQuestionTimeout
            Me.lblFormTimeout.Visible = True
            Me.tmrFormTimeout.Enabled = True
        Else
            Me.lblFormTimeout.Visible = False
            Me.tmrFormTimeout.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' The label text is the counter itself. Each tick parses it and subtracts one, so a start of
    ''' 30 reaches 0 on the 30th tick, which stops the timer and returns to the main screen.
    ''' </summary>
    Private Sub tmrFormTimeout_Tick(sender As Object, e As EventArgs) Handles tmrFormTimeout.Tick
        Dim time = Integer.Parse(Me.lblFormTimeout.Text)
        time -= 1
        Me.lblFormTimeout.Text = time.ToString()
        If time <= 0 Then
            StopTimer()
            ShowDefaultMainScreen(False, False, Me, False)
        End If
    End Sub

    Private Sub StopTimer()
        Me.lblFormTimeout.Visible = False
        Me.tmrFormTimeout.Enabled = False
    End Sub

    Private Sub ResetTimer()
        Me.lblFormTimeout.Text = Main.g_GuestQuestionTimeout
    End Sub

    ''' <summary>
    ''' Clicks on the form background put the countdown back to its full value. Clicks on child
    ''' controls do not raise the form's MouseClick event, so they do not reset it.
    ''' </summary>
    Private Sub frmGuestLogin_MouseClick(sender As Object, e As MouseEventArgs) Handles MyBase.MouseClick
        ResetTimer()
    End Sub

    ''' <summary>
    ''' The countdown is paused while the locked screen is shown. The Finally block re-enables it
    ''' only if it was running before, even when the base call throws.
    ''' </summary>
    Public Overrides Function ShowLockedScreen() As System.Windows.Forms.DialogResult
        Dim shouldReenableTimer As Boolean = Me.tmrFormTimeout.Enabled
        Try
            If shouldReenableTimer Then Me.tmrFormTimeout.Enabled = False
            Return MyBase.ShowLockedScreen()
        Finally
            If shouldReenableTimer Then Me.tmrFormTimeout.Enabled = True
        End Try
    End Function
End Class
