Imports DAEIOBoard
Imports DAEIOBoard.BasicData
Imports EBLP
Imports HelperLibrary

''' <summary>
''' Each public method opens one screen or moves the question flow one step. The three private
''' fields below carry state between calls of the question flow and hold the timer for the delayed
''' close of the status board.
''' </summary>
Public Class LoadForm

    ''' <summary>
    ''' Set to True by setNextQuestionIndex when the chosen next step is -2. GuestNextButton reads
    ''' it and clears it, then shows the cancel screen instead of the next question or the
    ''' confirmation screen.
    ''' </summary>
    Private _cancelSignIn As Boolean = False
    ''' <summary>
    ''' Cleared at the start of every setNextQuestionIndex call. It is filled only for a failed
    ''' screening answer when g_ScreeningAlertEmail is set. GuestNextButton passes it to
    ''' GuestCancelSignIn, so Nothing there means there is no alert text for that cancel.
    ''' </summary>
    Private _alertMessage As String = Nothing
    ''' <summary>
    ''' One-shot System.Threading.Timer used to close the status board after a delay. Keeping it in
    ''' a field holds a reference to the timer until its callback has run. Each new delayed close
    ''' replaces the previous reference.
    ''' </summary>
    Private closeStatusBoardTimer As System.Threading.Timer


#Region "General Forms"

    ''' <summary>
    ''' Shows the admin screen, creating a new instance only when there is none or the old one was
    ''' disposed. Unlike most loaders here, it makes no second attempt: any failure is logged, the
    ''' reference is dropped so the next call builds a fresh form, and the kiosk returns to the
    ''' default main screen.
    ''' </summary>
    Public Overloads Sub Admin()
        Log.WriteLine("BEGIN Admin")

        If AdminForm Is Nothing OrElse AdminForm.IsDisposed Then
            AdminForm = New frmAdmin
        End If
        FPAuthenticationHandlers.SetActiveForm(AdminForm)

        Try
            AdminForm.Show()

            ' The reference is checked again after Show, so Activate and BringToFront are only
            ' called on a form that still exists and is not disposed.
            If AdminForm IsNot Nothing AndAlso Not AdminForm.IsDisposed Then

                'tells the form to call the Activate event which brings the window to the top
                AdminForm.Activate()

                'force focus and bring form to the TOP
                AdminForm.BringToFront()

            End If
        Catch ex As Exception
            Log.WriteLine(ex)

            AdminForm = Nothing

            ShowDefaultMainScreen()
        End Try

        Log.WriteLine("END Admin")
    End Sub

    ''' <summary>
    ''' Shows the ID assignment screen for the given question. The stored form is reused whenever
    ''' the reference is set, and the question is assigned before Show so the form has it when it
    ''' appears. The previous screen is closed only after the new one is showing. If showing fails,
    ''' one fresh instance is tried without closing previousForm; a second failure leads to the
    ''' default main screen.
    ''' </summary>
    Public Sub AssignID(ByVal question As BasicData.BDQuestion, Optional ByRef previousForm As frmBase = Nothing)

        If AssignIDForm Is Nothing Then
            AssignIDForm = New frmAssignID
        End If
        FPAuthenticationHandlers.SetActiveForm(AssignIDForm)

        Try
            AssignIDForm.Question = question
            AssignIDForm.Show()
            AssignIDForm.Activate()
            AssignIDForm.BringToFront()

            If previousForm IsNot Nothing Then previousForm.CloseMyself()
        Catch ex As Exception
            Log.WriteLine(ex)

            Try
                AssignIDForm = New frmAssignID
                AssignIDForm.Question = question
                AssignIDForm.Show()
                AssignIDForm.BringToFront()
            Catch ex1 As Exception
                Log.WriteLine(ex1)

                ShowDefaultMainScreen()
                Exit Sub
            End Try
        End Try

    End Sub

    ''' <summary>
    ''' Returns whichever employee login instance is on screen. The unlock variant wins over the
    ''' resource-scheduling variant, and each one counts only when it exists, is not disposed and is
    ''' visible. If neither counts, the plain EmployeeLoginForm is returned, which is Nothing if it
    ''' was never created.
    ''' </summary>
    Public Function GetActiveEmployeeLoginForm() As frmEmployeeLogin
        If EmployeeLoginUnlockForm IsNot Nothing AndAlso Not EmployeeLoginUnlockForm.IsDisposed AndAlso EmployeeLoginUnlockForm.Visible Then
            Return EmployeeLoginUnlockForm
        ElseIf EmployeeLoginResourceSchedulingForm IsNot Nothing AndAlso Not EmployeeLoginResourceSchedulingForm.IsDisposed AndAlso EmployeeLoginResourceSchedulingForm.Visible Then
            Return EmployeeLoginResourceSchedulingForm
        End If

        Return EmployeeLoginForm
    End Function
    ''' <summary>
    ''' Shows the employee login screen, or the unlock variant when the locked screen is visible.
    ''' The three variants are separate instances, so opening one does not reset another.
    ''' </summary>
    Public Sub EmployeeLogin(Optional ByRef previousForm As frmBase = Nothing)
        Log.WriteLine("BEGIN EmployeeLogin")

        ' Only Unlock if we are definitely locking
        If frmLocked.IsCurrentInstanceVisible Then
            ' EmployeeLoginUnlock shows its own form. Returning here therefore skips the normal
            ' login form entirely and leaves previousForm open.
            EmployeeLoginUnlock()
            Exit Sub
        End If

        If EmployeeLoginForm Is Nothing OrElse EmployeeLoginForm.IsDisposed Then
            EmployeeLoginForm = New frmEmployeeLogin
        End If
        FPAuthenticationHandlers.SetActiveForm(EmployeeLoginForm)

        Try
            EmployeeLoginForm.Show()
            EmployeeLoginForm.Activate()
            EmployeeLoginForm.BringToFront()

            If previousForm IsNot Nothing Then
                ' The status board is not closed directly. Instead a one-shot timer runs
                ' CloseStatusBoardTask once, about 50 ms later, on a thread-pool thread;
                ' Timeout.Infinite as the period means it never repeats. Any other previous form
                ' closes itself at once.
                If previousForm Is StatusBoardForm Then
                    closeStatusBoardTimer = New System.Threading.Timer(AddressOf CloseStatusBoardTask)
                    closeStatusBoardTimer.Change(50, System.Threading.Timeout.Infinite)
                Else
                    previousForm.CloseMyself()
                End If
            End If
        Catch ex As Exception
            Log.WriteLine(ex)

            ' Retry path: a new instance replaces the form that failed to show. It is not
            ' activated, and previousForm is not closed. A second failure falls back to the
            ' default main screen and returns before the END log line.
            Try
                EmployeeLoginForm = New frmEmployeeLogin
                EmployeeLoginForm.Show()
                EmployeeLoginForm.BringToFront()
            Catch ex1 As Exception
                Log.WriteLine(ex1)

                ShowDefaultMainScreen()
                Exit Sub
            End Try
        End Try

        Log.WriteLine("END EmployeeLogin")
    End Sub
    ''' <summary>
    ''' Shows the employee login form in its unlock mode. The unlock screen setting is applied only
    ''' when a new instance is created, so a reused instance keeps the mode it was given then; the
    ''' retry path sets the mode again on its replacement. This instance is kept apart from
    ''' EmployeeLoginForm, which is why GetActiveEmployeeLoginForm checks it first.
    ''' </summary>
    Public Sub EmployeeLoginUnlock()
        Log.WriteLine("BEGIN EmployeeLoginAfterLock")

        If EmployeeLoginUnlockForm Is Nothing OrElse EmployeeLoginUnlockForm.IsDisposed Then
            EmployeeLoginUnlockForm = New frmEmployeeLogin()
            EmployeeLoginUnlockForm.EmployeeLoginScreen = EmployeeLoginScreens.UnlockScreen
        End If
        FPAuthenticationHandlers.SetActiveForm(EmployeeLoginUnlockForm)

        Try
            EmployeeLoginUnlockForm.Show()
            EmployeeLoginUnlockForm.Activate()
            EmployeeLoginUnlockForm.BringToFront()
        Catch ex As Exception
            Log.WriteLine(ex)

            Try
                EmployeeLoginUnlockForm = New frmEmployeeLogin
                EmployeeLoginUnlockForm.EmployeeLoginScreen = EmployeeLoginScreens.UnlockScreen
                EmployeeLoginUnlockForm.Show()
                EmployeeLoginUnlockForm.BringToFront()
            Catch ex1 As Exception
                Log.WriteLine(ex1)

                ShowDefaultMainScreen()
                Exit Sub
            End Try
        End Try

        Log.WriteLine("END EmployeeLoginAfterLock")
    End Sub


    ''' <summary>
    ''' Load Resource Scheduling Form
    ''' </summary>
    ''' <remarks></remarks>

    Public Sub EmployeeLoginResourceScheduling()
        ' Follows the same steps as the unlock loader, but with the ResourceScheduling screen and
        ' its own instance. The mode is set only when the form is created and again on the retry
        ' replacement, and no previous form is closed here.
        Log.WriteLine("BEGIN EmployeeLoginResourceScheduling")

        If EmployeeLoginResourceSchedulingForm Is Nothing OrElse EmployeeLoginResourceSchedulingForm.IsDisposed Then
            EmployeeLoginResourceSchedulingForm = New frmEmployeeLogin()
            EmployeeLoginResourceSchedulingForm.EmployeeLoginScreen = EmployeeLoginScreens.ResourceScheduling
        End If
        FPAuthenticationHandlers.SetActiveForm(EmployeeLoginResourceSchedulingForm)

        Try
            EmployeeLoginResourceSchedulingForm.Show()
            EmployeeLoginResourceSchedulingForm.Activate()
            EmployeeLoginResourceSchedulingForm.BringToFront()
        Catch ex As Exception
            Log.WriteLine(ex)

            Try
                EmployeeLoginResourceSchedulingForm = New frmEmployeeLogin
                EmployeeLoginResourceSchedulingForm.EmployeeLoginScreen = EmployeeLoginScreens.ResourceScheduling
                EmployeeLoginResourceSchedulingForm.Show()
                EmployeeLoginResourceSchedulingForm.BringToFront()
            Catch ex1 As Exception
                Log.WriteLine(ex1)

                ShowDefaultMainScreen()
                Exit Sub
            End Try
        End Try

        Log.WriteLine("END EmployeeLoginResourceScheduling")
    End Sub

#Region "Guest Questions"

    ''' <summary>
    ''' Shows the company question. The stored form is reused whenever the reference is set, and the
    ''' question is passed in before Show so the form displays the current question. No previous
    ''' form is closed here; the calling navigation method closes its own form.
    ''' </summary>
    Public Sub GuestCompany(ByVal question As BasicData.BDQuestion)

        If GuestCompanyForm Is Nothing Then
            GuestCompanyForm = New frmGuestCompany
        End If
        FPAuthenticationHandlers.SetActiveForm(GuestCompanyForm)

        Try
            GuestCompanyForm.Question = question
            GuestCompanyForm.Show()
            GuestCompanyForm.Activate()
            GuestCompanyForm.BringToFront()
        Catch ex As Exception
            Log.WriteLine(ex)

            ' The retry builds a fresh instance and sets the question again before showing it. It
            ' skips Activate.
            Try
                GuestCompanyForm = New frmGuestCompany
                GuestCompanyForm.Question = question
                GuestCompanyForm.Show()
                GuestCompanyForm.BringToFront()
            Catch ex1 As Exception
                Log.WriteLine(ex1)

                ShowDefaultMainScreen()
                Exit Sub
            End Try
        End Try

    End Sub

    ''' <summary>
    ''' Shows the location question as buttons. GuestNextButton and GuestBackButton choose this over
    ''' GuestLocationList when the column's ShowOptionAsButton is set. A disposed instance is
    ''' replaced before use, and a failed show gets one retry with a new form before the default
    ''' main screen.
    ''' </summary>
    Public Sub GuestLocationButton(ByVal question As BasicData.BDQuestion)

        If GuestLocationButtonForm Is Nothing OrElse GuestLocationButtonForm.IsDisposed Then
            GuestLocationButtonForm = New frmGuestQuestionLocationButton
        End If
        FPAuthenticationHandlers.SetActiveForm(GuestLocationButtonForm)

        Try
            GuestLocationButtonForm.Question = question
            GuestLocationButtonForm.Show()
            GuestLocationButtonForm.Activate()
            GuestLocationButtonForm.BringToFront()
        Catch ex As Exception
            Log.WriteLine(ex)

            Try
                GuestLocationButtonForm = New frmGuestQuestionLocationButton()
                GuestLocationButtonForm.Question = question
                GuestLocationButtonForm.Show()
                GuestLocationButtonForm.BringToFront()
            Catch ex1 As Exception
                Log.WriteLine(ex1)

                ShowDefaultMainScreen()
                Exit Sub
            End Try
        End Try

    End Sub

    ''' <summary>
    ''' List version of the location question, used when ShowOptionAsButton is off. It follows the
    ''' same reuse, retry and fallback steps as the button version.
    ''' </summary>
    Public Sub GuestLocationList(ByVal question As BasicData.BDQuestion)

        If GuestLocationListForm Is Nothing OrElse GuestLocationListForm.IsDisposed Then
            GuestLocationListForm = New frmGuestQuestionLocationList
        End If
        FPAuthenticationHandlers.SetActiveForm(GuestLocationListForm)

        Try
            GuestLocationListForm.Question = question
            GuestLocationListForm.Show()
            GuestLocationListForm.Activate()
            GuestLocationListForm.BringToFront()
        Catch ex As Exception
            Log.WriteLine(ex)

            Try
                GuestLocationListForm = New frmGuestQuestionLocationList()
                GuestLocationListForm.Question = question
                GuestLocationListForm.Show()
                GuestLocationListForm.BringToFront()
            Catch ex1 As Exception
                Log.WriteLine(ex1)

                ShowDefaultMainScreen()
                Exit Sub
            End Try
        End Try

    End Sub

    ''' <summary>
    ''' Shows the address question with the same reuse-then-retry steps. The question is assigned to
    ''' both the reused form and the retry instance, so either one displays the current question.
    ''' </summary>
    Public Sub GuestAddress(ByVal question As BasicData.BDQuestion)

        If GuestAddressForm Is Nothing Then
            GuestAddressForm = New frmGuestAddress
        End If
        FPAuthenticationHandlers.SetActiveForm(GuestAddressForm)

        Try
            GuestAddressForm.Question = question
            GuestAddressForm.Show()
            GuestAddressForm.Activate()
            GuestAddressForm.BringToFront()
        Catch ex As Exception
            Log.WriteLine(ex)

            Try
                GuestAddressForm = New frmGuestAddress
                GuestAddressForm.Question = question
                GuestAddressForm.Show()
                GuestAddressForm.BringToFront()
            Catch ex1 As Exception
                Log.WriteLine(ex1)

                ShowDefaultMainScreen()
                Exit Sub
            End Try
        End Try
    End Sub

    ''' <summary>
    ''' Shows the label printing screen. No question is passed, no previous form is closed, and a
    ''' disposed instance is replaced first.
    ''' </summary>
    Public Sub GuestLabelPrinting()
        If GuestLabelPrintingForm Is Nothing OrElse GuestLabelPrintingForm.IsDisposed Then
            GuestLabelPrintingForm = New frmGuestLabelPrinting
        End If
        FPAuthenticationHandlers.SetActiveForm(GuestLabelPrintingForm)

        Try
            GuestLabelPrintingForm.Show()
            GuestLabelPrintingForm.Activate()
            GuestLabelPrintingForm.BringToFront()
        Catch ex As Exception
            Log.WriteLine(ex)

            Try
                GuestLabelPrintingForm = New frmGuestLabelPrinting()
                GuestLabelPrintingForm.Show()
                GuestLabelPrintingForm.BringToFront()
            Catch ex1 As Exception
                Log.WriteLine(ex1)

                ShowDefaultMainScreen()
                Exit Sub
            End Try
        End Try

    End Sub

    ''' <summary>
    ''' Shows the language selection screen, replacing a disposed instance first. After two failed
    ''' attempts the kiosk returns to the default main screen.
    ''' </summary>
    Public Sub LanguageSelect()
        If LanguageSelectForm Is Nothing OrElse LanguageSelectForm.IsDisposed Then
            LanguageSelectForm = New frmLanguageSelect
        End If
        FPAuthenticationHandlers.SetActiveForm(LanguageSelectForm)

        Try
            LanguageSelectForm.Show()
            LanguageSelectForm.Activate()
            LanguageSelectForm.BringToFront()
        Catch ex As Exception
            Log.WriteLine(ex)

            Try
                LanguageSelectForm = New frmLanguageSelect()
                LanguageSelectForm.Show()
                LanguageSelectForm.BringToFront()
            Catch ex1 As Exception
                Log.WriteLine(ex1)

                ShowDefaultMainScreen()
                Exit Sub
            End Try
        End Try

    End Sub

    ''' <summary>
    ''' Ends the question sequence, or restarts it. With blnDoSignIn it loads the guest questions
    ''' and lets GuestNextButton move to the first one, leaving previousForm untouched. Otherwise it
    ''' marks the confirmation form for sign-in or sign-out from the current user's GuestSignedIn
    ''' state and starts label printing. It then either shows the form or confirms at once when
    ''' g_GuestConfirmTimeout is below 1.
    ''' </summary>
    Public Sub GuestConfirmation(Optional ByVal blnDoSignIn As Boolean = False, Optional ByRef previousForm As frmBase = Nothing)

        If blnDoSignIn Then
            ' Loading resets g_GuestCurrentQuestionIndex to -1. The first setNextQuestionIndex
            ' inside GuestNextButton therefore only moves it to 0, and the first entry of the
            ' answering list is opened.
            o.LoadForm.LoadGuestLoginQuestions()
            o.LoadForm.GuestNextButton()
        Else
            Log.WriteLine("BEGIN GuestConfirmation")

            If GuestConfirmationForm Is Nothing OrElse GuestConfirmationForm.IsDisposed Then
                GuestConfirmationForm = New frmGuestConfirmation
            End If

            ' A user not yet signed in is confirming a sign-in; a user already signed in is
            ' confirming a sign-out. Only the matching flag is set to True here.
            If Not o.CurrentUser.GuestSignedIn Then
                GuestConfirmationForm.IsSignInConfirmationForm = True
            Else
                GuestConfirmationForm.IsSignOutConfirmationForm = True
            End If

            ' The label print worker on the main screen is started only when idle, because
            ' RunWorkerAsync on a busy BackgroundWorker throws InvalidOperationException.
            If Not MainScreenForm.bwPrintLabel.IsBusy Then MainScreenForm.bwPrintLabel.RunWorkerAsync()

            ' A timeout below 1 (for example 0) means no confirmation screen: the confirm handler
            ' is run directly with no sender, so the form is never shown. This method does not
            ' close previousForm on that path. Any positive timeout registers and shows the form
            ' instead.
            If g_GuestConfirmTimeout < 1 Then
                If GuestConfirmationForm IsNot Nothing Then
                    GuestConfirmationForm.cmdConfirm_Click(Nothing, EventArgs.Empty, -1, False)
                End If
            Else
                FPAuthenticationHandlers.SetActiveForm(GuestConfirmationForm)

                Try
                    GuestConfirmationForm.Show()
                    GuestConfirmationForm.Activate()
                    GuestConfirmationForm.BringToFront()

                    ' The previous screen is closed only after the confirmation form is showing.
                    ' The retry path below leaves it open.
                    If previousForm IsNot Nothing Then previousForm.CloseMyself()
                Catch ex As Exception
                    Log.WriteLine(ex)

                    Try
                        GuestConfirmationForm = New frmGuestConfirmation
                        GuestConfirmationForm.Show()
                        GuestConfirmationForm.BringToFront()
                    Catch ex1 As Exception
                        Log.WriteLine(ex1)

                        ShowDefaultMainScreen()
                        Exit Sub
                    End Try
                End Try
            End If
            Log.WriteLine("END GuestConfirmation")
        End If

    End Sub

    ''' <summary>
    ''' Shows the screen telling the user that the sign-in was stopped. alertMessage and the
    ''' hide-back setting are passed on before the form is shown. The wording of its label depends
    ''' on where the failure came from, and the back button depends on whether there is a form to go
    ''' back to.
    ''' </summary>
    Public Sub GuestCancelSignIn(Optional ByRef previousForm As frmBase = Nothing, Optional ByVal GuestUserType As Boolean = True, Optional ByVal alertMessage As String = Nothing)

        If GuestCancelSignInForm Is Nothing OrElse GuestCancelSignInForm.IsDisposed Then
            GuestCancelSignInForm = New frmGuestCancelSignIn
        End If
        FPAuthenticationHandlers.SetActiveForm(GuestCancelSignInForm)

        Try
            GuestCancelSignInForm.AlertMessage = alertMessage
            GuestCancelSignInForm.HideBackButton = g_GuestHideBackOnCancel
            GuestCancelSignInForm.Activate()
            GuestCancelSignInForm.Show()
            GuestCancelSignInForm.BringToFront()

            ' For a failure on frmGuestQuestionNumeric, GuestUserType picks the guest or staff
            ' fail message. Otherwise a blank GuestName gives the generic staff message, and a
            ' present name gives the generic guest message. Staff are told apart from guests by a
            ' blank GuestName in setNextQuestionIndex's alert text too.
            If previousForm IsNot Nothing AndAlso previousForm.Name = "frmGuestQuestionNumeric" Then
                If GuestUserType Then
                    GlobalMessages.ApplySettings(GlobalMessages.LabelMessages.FailMessageToGuest, GuestCancelSignInForm.lblPleaseSeeFrontDesk, True)
                Else
                    GlobalMessages.ApplySettings(GlobalMessages.LabelMessages.FailMessageToStaff, GuestCancelSignInForm.lblPleaseSeeFrontDesk, True)
                End If
            ElseIf String.IsNullOrWhiteSpace(o.CurrentUser.GuestName) Then
                GlobalMessages.ApplySettings(GlobalMessages.LabelMessages.GenericFailMessageToStaff, GuestCancelSignInForm.lblPleaseSeeFrontDesk, True)
            Else
                GlobalMessages.ApplySettings(GlobalMessages.LabelMessages.GenericFailMessageToGuest, GuestCancelSignInForm.lblPleaseSeeFrontDesk, True)
            End If

            ' removing check my network location, now only option based even if only 1 option
            If g_GuestHideBackOnCancel OrElse previousForm Is Nothing Then
                ' Without a previous form there is nothing to go back to, so the back button is
                ' hidden in that case as well as when the setting asks for it. Otherwise the
                ' button's text comes from GlobalMessages.
                GuestCancelSignInForm.btnBack.Visible = False
            Else
                GlobalMessages.ApplySettings(GlobalMessages.ButtonMessages.GuestCancelSignInBack, GuestCancelSignInForm.btnBack, True)
            End If

            ' The previous form is closed last, after the message and back button are set, so a
            ' failure above leaves it open.
            If previousForm IsNot Nothing Then

                previousForm.CloseMyself()
            End If
        Catch ex As Exception
            Log.WriteLine(ex)

            ' The retry instance is shown with its defaults; the alert message, label text and
            ' back-button settings above are not applied to it.
            Try
                GuestCancelSignInForm = New frmGuestCancelSignIn
                GuestCancelSignInForm.Show()
                GuestCancelSignInForm.BringToFront()
            Catch ex1 As Exception
                Log.WriteLine(ex1)

                ShowDefaultMainScreen()
                Exit Sub
            End Try
        End Try
    End Sub

    ''' <summary>
    ''' <para>Load g_BDGuestLoginQuestions from Cache or Database</para>
    ''' <para>Raise ResetAnsweringQuestionsList() to clear g_AnsweringQuestions</para>
    ''' <para>Create a new g_GuestQuestionAnswers table</para>
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub LoadGuestLoginQuestions()

        ' Locale 1 is used when no localization is active. The value serves both as the cache key
        ' and as the locale passed to the question query.
        Dim iLocalizationSys As Integer = 1

        If g_ActiveLocalization IsNot Nothing Then
            iLocalizationSys = g_ActiveLocalization.LocaleSys
        End If

        'look for g_BDGuestLoginQuestions in cache here
        If g_BDGuestLoginQuestionsCache.ContainsKey(iLocalizationSys) Then
            ' Cached lists are kept per locale. A language switch loads that locale's questions
            ' once, and later sign-ins in the same language skip the database.
            g_BDGuestLoginQuestions = g_BDGuestLoginQuestionsCache(iLocalizationSys)
        Else
            ' Fetches the question profile for the organization and locale. The query below then
            ' drops questions without a custom column or with a Nothing value type, and sorts the
            ' rest. First and last name come first, because a True key sorts first when
            ' Descending; DOB comes next, then DisplayOrder, where a missing order becomes
            ' Integer.MaxValue and so comes last, then QuestionSys. Example: Company (no order),
            ' LastName (order 5), Phone (order 2) and DOB (order 1) come out as LastName, DOB,
            ' Phone, Company.
            g_BDGuestLoginQuestions = daBoard.GetQuestionsEx(CInt(g_OrganizationSys), Nothing, True, True, Nothing, Nothing, g_ActiveQuestionProfile, iLocalizationSys, True, True)

            'Order questions by CSV or Profile FIRST, then DB Order and QuestionSys

            ' As these lists grow, so does the likelihood that they won't arrive in order from the database when trying on a device
            ' Added some basic order clauses to the questions to ensure that they'd appear in the expected order
            g_BDGuestLoginQuestions = (From x As BDQuestion In g_BDGuestLoginQuestions
                                Where x.CustomColumn IsNot Nothing AndAlso Not x.CustomColumn.SettingValueType = SettingValueTypes.Nothing
                                Order By x.CustomColumn.MappedColumn = CustomColumnMappedColumn.FirstName OrElse x.CustomColumn.MappedColumn = CustomColumnMappedColumn.LastName Descending,
                                    x.CustomColumn.MappedColumn = CustomColumnMappedColumn.DOB Descending,
                                    IIf(x.DisplayOrder.HasValue, x.DisplayOrder, Integer.MaxValue),
                                    x.QuestionSys).ToList()

            ' The sorted list is stored under the locale key, so later calls for the same locale
            ' take the cached branch above.
            g_BDGuestLoginQuestionsCache(iLocalizationSys) = g_BDGuestLoginQuestions
        End If

        'Reset List to Guest Login Questions mapped col named sys ( CustomColumn.MappedColumnName )
        ResetAnsweringQuestionsList()

        ' -1 means no question has been reached yet. The first setNextQuestionIndex call only
        ' moves it to 0, without consulting any answer.
        g_GuestCurrentQuestionIndex = -1

        ' A new empty answers table replaces the old one, so no answers from an earlier user carry
        ' over into this sequence.
        g_GuestQuestionAnswers = CreateAnswersDataTable()

    End Sub

    ''' <summary>
    ''' Load g_BDStaffLoginQuestions from Database and prefill the answers of the current contact
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub LoadStaffLoginQuestions()

        ' The locale is chosen by the same rule as in LoadGuestLoginQuestions.
        Dim iLocalizationSys As Integer = 1

        If g_ActiveLocalization IsNot Nothing Then
            iLocalizationSys = g_ActiveLocalization.LocaleSys
        End If

        ' The staff cache is a single list, not one per locale. It is fetched only while it is
        ' Nothing or empty, with the locale active at that moment, and afterwards it is reused
        ' with the same filter and ordering as the guest list.
        If g_BDStaffLoginQuestionsCache Is Nothing OrElse g_BDStaffLoginQuestionsCache.Count = 0 Then
            g_BDStaffLoginQuestionsCache = daBoard.GetQuestionsEx(CInt(g_OrganizationSys), Nothing, True, True, Nothing, Nothing, g_StaffQuestionProfile, iLocalizationSys, True, True)

            'Order questions by CSV or Profile FIRST, then DB Order and QuestionSys

            ' As these lists grow, so does the likelihood that they won't arrive in order from the database when trying on a device
            ' Added some basic order clauses to the questions to ensure that they'd appear in the expected order
            g_BDStaffLoginQuestionsCache = (From x As BDQuestion In g_BDStaffLoginQuestionsCache
                                          Where x.CustomColumn IsNot Nothing AndAlso Not x.CustomColumn.SettingValueType = SettingValueTypes.Nothing
                                    Order By x.CustomColumn.MappedColumn = CustomColumnMappedColumn.FirstName OrElse x.CustomColumn.MappedColumn = CustomColumnMappedColumn.LastName Descending,
                                             x.CustomColumn.MappedColumn = CustomColumnMappedColumn.DOB Descending,
                                             IIf(x.DisplayOrder.HasValue, x.DisplayOrder, Integer.MaxValue),
                                             x.QuestionSys).ToList()
        End If

        ' The staff questions run through the same guest globals, so GuestNextButton,
        ' GuestBackButton and the question forms handle them without separate code.
        g_BDGuestLoginQuestions = g_BDStaffLoginQuestionsCache

        'Reset List to Guest Login Questions mapped col named sys ( CustomColumn.MappedColumnName )
        ResetAnsweringQuestionsList()

        g_GuestCurrentQuestionIndex = -1

        g_GuestQuestionAnswers = CreateAnswersDataTable()

        Dim dsColumnValues As DataSet = Nothing
        Dim dsQuestionAnswers As DataSet = Nothing
        Dim blnRowExists As Boolean = False

        'Use the last guest log of this contact to find the previous answers
        Dim dsLastGuestLog As DataSet = daBoard.GetLastGuestLogForContact(CInt(o.CurrentUser.ContactSys))
        ' Only the first row of the contact's last guest log is read. Its GuestLogSys is stored on
        ' the current user only if it parses as a positive integer; otherwise any earlier value
        ' stays.
        If dsLastGuestLog IsNot Nothing AndAlso dsLastGuestLog.Tables(0).Rows.Count > 0 Then
            Dim iGuestLogSys As Integer = 0
            If Integer.TryParse(dsLastGuestLog.Tables(0).Rows(0)("GuestLogSys").ToString, iGuestLogSys) AndAlso iGuestLogSys > 0 Then
                o.CurrentUser.GuestLogSys = iGuestLogSys
            End If
        End If

        ' Contact column values are fetched only for a saved contact, and only for the distinct
        ' custom columns that these questions use.
        If o.CurrentUser.ContactSys > 0 Then
            Dim customColumnSysList As List(Of Integer) = (From x As BDQuestion In g_BDGuestLoginQuestions
                                                           Select x.CustomColumnSys).Distinct().ToList()
            dsColumnValues = daBoard.GetContactAllColumnValuesFormatted(CInt(g_OrganizationSys), CInt(o.CurrentUser.ContactSys), Nothing, customColumnSysList, False)
        End If

        ' Answers from the last visit are looked up by that guest log. A user with no positive
        ' GuestLogSys gets none, and only contact values can prefill.
        If o.CurrentUser.GuestLogSys > 0 Then
            dsQuestionAnswers = daBoard.GetQuestionAnswers(CInt(g_OrganizationSys), CStr(o.CurrentUser.GuestLogSys))
        End If

        ' Builds one answer row per question, prefilled from the contact and the last visit, and
        ' then clears the answers that must be asked again.
        For i As Integer = 0 To g_BDGuestLoginQuestions.Count - 1
            Dim q As BDQuestion = g_BDGuestLoginQuestions(i)

            ' Last name and DOB questions get no answer row here, so later Select calls for their
            ' QuestionSys return Nothing.
            If q.CustomColumn.MappedColumn <> CustomColumnMappedColumn.LastName AndAlso q.CustomColumn.MappedColumn <> CustomColumnMappedColumn.DOB Then

                ' An existing row for this QuestionSys is reused rather than added twice. With the
                ' freshly created table this only happens when the list holds the same QuestionSys
                ' more than once.
                Dim answerRow As DataRow = g_GuestQuestionAnswers.Select(String.Format("QuestionSys='{0}'", q.QuestionSys)).FirstOrDefault
                blnRowExists = answerRow IsNot Nothing

                If Not blnRowExists Then
                    answerRow = g_GuestQuestionAnswers.NewRow()
                End If

                ' Every field is first reset to an empty answer, so the steps below only fill in
                ' what the contact or the last visit actually has.
                answerRow("QuestionAnswerSys") = 0
                answerRow("QuestionSys") = q.QuestionSys
                answerRow("IsSystem") = q.IsSystem
                answerRow("CustomColumnSys") = q.CustomColumnSys
                answerRow("MappedColumnName") = q.CustomColumn.MappedColumnName
                answerRow("DisplayQuestion") = q.DisplayQuestion
                answerRow("GuestLogSys") = 0
                answerRow("Answer") = ""
                answerRow("CustomColumnValueToDBType") = ""
                answerRow("CustomColumnOptionSys") = DBNull.Value
                answerRow("DateTimeVisitorConfirmed") = DBNull.Value

                Dim blnFromContact As Boolean = False

                'Values stored on the contact win over the answers of the last visit
                If dsColumnValues IsNot Nothing AndAlso dsColumnValues.Tables.Count > 0 AndAlso dsColumnValues.Tables(0).Rows.Count > 0 Then
                    ' Contact values are matched by CustomColumnSys, and only the first matching
                    ' row is used.
                    Dim columnRows As DataRow() = dsColumnValues.Tables(0).Select("CustomColumnSys = '" & q.CustomColumnSys & "'")
                    If columnRows IsNot Nothing AndAlso columnRows.Length > 0 Then
                        blnFromContact = True
                        answerRow("Answer") = columnRows(0)("ColumnValue")
                        answerRow("CustomColumnValueToDBType") = columnRows(0)("ColumnValue")

                        ' For setting value type number 2, the unformatted column value becomes
                        ' the database value while Answer keeps the formatted text. For number
                        ' 122, the unformatted value is stored as the selected option sys instead.
                        If q.CustomColumn.SettingValueTypeSys = 2 Then
                            answerRow("CustomColumnValueToDBType") = columnRows(0)("UnformattedColumnValue")
                        ElseIf q.CustomColumn.SettingValueTypeSys = 122 Then
                            answerRow("CustomColumnOptionSys") = columnRows(0)("UnformattedColumnValue")
                        End If
                    End If
                End If

                ' The last visit supplies the confirmation time for every matching question, even
                ' when the answer itself came from the contact.
                If dsQuestionAnswers IsNot Nothing AndAlso dsQuestionAnswers.Tables.Count > 0 AndAlso dsQuestionAnswers.Tables(0).Rows.Count > 0 Then
                    Dim previousAnswerRows As DataRow() = dsQuestionAnswers.Tables(0).Select("QuestionSys = '" & q.QuestionSys & "'")
                    If previousAnswerRows IsNot Nothing AndAlso previousAnswerRows.Length > 0 Then
                        If dsQuestionAnswers.Tables(0).Columns.Contains("DateTimeVisitorConfirmed") AndAlso Not IsDBNull(previousAnswerRows(0)("DateTimeVisitorConfirmed")) Then
                            answerRow("DateTimeVisitorConfirmed") = previousAnswerRows(0)("DateTimeVisitorConfirmed")
                        Else
                            ' A last-visit answer without a confirmation time gets
                            ' DateTime.MinValue. SkipQuestionUntil treats that as long expired
                            ' whenever hours or days are set: MinValue plus 24 hours is still
                            ' before now, so the question is asked. With both values at 0 it is
                            ' still skipped.
                            answerRow("DateTimeVisitorConfirmed") = DateTime.MinValue
                        End If

                        ' Last-visit answers and options are used only when the contact had no
                        ' value for this column. A column missing from the result leaves the reset
                        ' value in place.
                        If Not blnFromContact Then
                            If previousAnswerRows(0).Table.Columns.Contains("CustomColumnOptionSys") Then
                                answerRow("CustomColumnOptionSys") = previousAnswerRows(0)("CustomColumnOptionSys")
                            End If
                            If dsQuestionAnswers.Tables(0).Columns.Contains("Answer") Then
                                answerRow("Answer") = previousAnswerRows(0)("Answer")
                                answerRow("CustomColumnValueToDBType") = previousAnswerRows(0)("Answer")
                            End If
                        End If
                    End If
                End If

                ' Signature questions load the image whose sys is in the first row of the user's
                ' ContactStatus. A missing column, DBNull or a non-positive value loads nothing.
                If q.CustomColumn.SettingValueType = SettingValueTypes.SignatureBox Then
                    Dim iSignatureSys As Integer = 0
                    If o.CurrentUser.ContactStatus IsNot Nothing AndAlso o.CurrentUser.ContactStatus.Columns.Contains("SignatureSys") AndAlso Not IsDBNull(o.CurrentUser.ContactStatus.Rows(0)("SignatureSys")) Then
                        Integer.TryParse(o.CurrentUser.ContactStatus.Rows(0)("SignatureSys").ToString, iSignatureSys)
                    End If

                    If iSignatureSys > 0 Then
                        ' Only the first image record is used. Its data is downloaded only when it
                        ' has a file name, and the image is stored in GuestImages under this
                        ' question, replacing any earlier entry.
                        Dim signatureImage As BDImage = DataSetEx.ToList(Of BDImage)(daBoard.GetImages(iSignatureSys, True, False, Nothing, Nothing)).FirstOrDefault
                        If signatureImage IsNot Nothing Then
                            If signatureImage.FileName IsNot Nothing Then
                                signatureImage.ImageData = daBoard.DownloadImage(CInt(g_OrganizationSys), signatureImage.FileName)
                            End If
                            DictionaryEx.AddOrUpdate(o.CurrentUser.GuestImages, q.QuestionSys, signatureImage)
                        End If
                    End If
                End If

                ' Webcam questions do the same with the ImageSys column of the first ContactStatus
                ' row.
                If q.CustomColumn.SettingValueType = SettingValueTypes.Webcam Then
                    Dim iImageSys As Integer = 0
                    If o.CurrentUser.ContactStatus IsNot Nothing AndAlso o.CurrentUser.ContactStatus.Columns.Contains("ImageSys") AndAlso Not IsDBNull(o.CurrentUser.ContactStatus.Rows(0)("ImageSys")) Then
                        Integer.TryParse(o.CurrentUser.ContactStatus.Rows(0)("ImageSys").ToString, iImageSys)
                    End If

                    If iImageSys > 0 Then
                        Dim pictureImage As BDImage = DataSetEx.ToList(Of BDImage)(daBoard.GetImages(iImageSys, True, False, Nothing, Nothing)).FirstOrDefault
                        If pictureImage IsNot Nothing Then
                            If pictureImage.FileName IsNot Nothing Then
                                pictureImage.ImageData = daBoard.DownloadImage(CInt(g_OrganizationSys), pictureImage.FileName)
                            End If
                            DictionaryEx.AddOrUpdate(o.CurrentUser.GuestImages, q.QuestionSys, pictureImage)
                        End If
                    End If
                End If

                Dim blnSkip As Boolean = False
                ' Skipping is considered only for SkipAnswered questions that have a confirmation
                ' time; otherwise blnSkip stays False.
                If q.SkipAnswered AndAlso Not IsDBNull(answerRow("DateTimeVisitorConfirmed")) Then
                    blnSkip = SkipQuestionUntil(CDate(answerRow("DateTimeVisitorConfirmed")), q.HoursToSkip, q.DaysToSkip, q.ShowToFirstPreReg, o.CurrentUser.IsPreRegistration)
                End If

                'Answers that are not auto populated and have expired are cleared so the question is asked again
                If Not q.AutoPopulate AndAlso Not blnSkip Then
                    ' Example: with AutoPopulate off and DaysToSkip 30, an answer confirmed 40
                    ' days ago gets no skip, so its image or answer is cleared and the question is
                    ' asked again. The same answer confirmed 10 days ago is kept. Questions
                    ' without SkipAnswered are always cleared. AutoPopulate questions keep their
                    ' prefilled values either way.
                    If q.CustomColumn.SettingValueType = SettingValueTypes.Webcam OrElse q.CustomColumn.SettingValueType = SettingValueTypes.SignatureBox Then
                        DictionaryEx.RemoveIfExist(o.CurrentUser.GuestImages, q.QuestionSys)
                    Else
                        ' Mapped columns are also held on the current user object, so clearing
                        ' only the row would leave those values in place.
                        Select Case q.CustomColumn.MappedColumn
                            Case CustomColumnMappedColumn.StatusLocation
                                o.CurrentUser.StatusLocation = ""
                                o.CurrentUser.StatusLocationSys = 0
                            Case CustomColumnMappedColumn.UserID
                                o.CurrentUser.UserID = Nothing
                            Case CustomColumnMappedColumn.Company
                                o.CurrentUser.GuestCompany = ""
                                o.CurrentUser.GuestCompanySys = 0
                            Case CustomColumnMappedColumn.UDFHereToSee
                                o.CurrentUser.GuestToSeeContactSys = 0
                                o.CurrentUser.GuestToSeeGroupSys = 0
                                o.CurrentUser.GuestToSeeName = ""
                                o.CurrentUser.GuestToSeeGroupName = ""
                        End Select
                    End If

                    answerRow("Answer") = DBNull.Value
                    answerRow("CustomColumnOptionSys") = DBNull.Value
                    answerRow("CustomColumnValueToDBType") = DBNull.Value
                    answerRow("DateTimeVisitorConfirmed") = DBNull.Value
                End If

                ' A new row is added only after all its fields are set; a reused row was edited in
                ' place.
                If Not blnRowExists Then
                    g_GuestQuestionAnswers.Rows.Add(answerRow)
                End If

            End If
        Next

    End Sub

    ''' <summary>
    ''' Returns the NextQuestionSys of the first decision whose OptionSys equals optionSys. It
    ''' returns Nothing when the list is Nothing, is empty or has no match, and setNextQuestionIndex
    ''' treats Nothing as continuing in list order. Example: with decisions {OptionSys -2 -&gt; 40,
    ''' OptionSys -1 -&gt; 12}, optionSys -2 gives 40.
    ''' </summary>
    Private Function GetDecision(ByVal optionSys As Integer, ByVal decisions As List(Of BasicData.BDQuestionDecision)) As Integer?

        If decisions IsNot Nothing AndAlso decisions.Count > 0 Then
            Dim decision As BasicData.BDQuestionDecision = (From x As BasicData.BDQuestionDecision In decisions
                                                                  Where x.OptionSys = optionSys).FirstOrDefault()
            If decision IsNot Nothing Then
                Return decision.NextQuestionSys
            End If
        End If

        Return Nothing
    End Function

    ''' <summary>
    ''' Remove the LAST questionsys in g_AnsweringQuestions list
    ''' Set ResetAnsweringQuestionsList() if no answering questions
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub setPreviousQuestion()

        ' Removes the newest entry. If that empties the list, it is rebuilt with
        ' ResetAnsweringQuestionsList rather than left empty.
        RemoveLastQuestionFromAnsweringQuestionsList()

        If Not HasAnsweringQuestions Then
            ResetAnsweringQuestionsList()
        End If

    End Sub

    ''' <summary>
    ''' Steps back one question and opens the form for it. Questions that would be passed over going
    ''' forward call GuestBackButton again, with no form, so each call removes one more entry until
    ''' a question can be shown or the index reaches 0. Such questions include images on file,
    ''' accepted documents, watched videos, anonymous names and mapped columns for users who are not
    ''' guests. At index 0 or below a staff user is logged off to the main screen; a guest gets no
    ''' new screen.
    ''' </summary>
    Public Sub GuestBackButton(Optional ByVal blnSignOut As Boolean = False, Optional ByRef previousForm As frmBase = Nothing)

        If HasGuestLoginQuestions() Then

            Dim iQuestionSys As Integer
            Dim q As BasicData.BDQuestion = Nothing
            Dim GuestAnswerRow As DataRow

            ' Only positions above 0 can step back, and g_CardSwiped is cleared on every step
            ' back.
            If g_GuestCurrentQuestionIndex > 0 Then
                g_CardSwiped = False

                'Deselect last Question's Answers and Remove last Question from list of questions answered
                setPreviousQuestion()

                ' don't use mapped col name when going back to last question answered
                iQuestionSys = GetQuestionSys(g_GuestCurrentQuestionIndex)

                ' The question sys is read at the current index after the removal. A non-positive
                ' result or an unknown question opens nothing, and only previousForm is closed at
                ' the end.
                If iQuestionSys > 0 Then

                    q = GetQuestion(iQuestionSys)

                    If q IsNot Nothing Then

                        ' The row may be Nothing, since last name and DOB questions have none.
                        ' Only the document viewer case reads it, and that case checks it for
                        ' Nothing first.
                        GuestAnswerRow = g_GuestQuestionAnswers.Select(String.Format("QuestionSys='{0}'", q.QuestionSys)).FirstOrDefault

                        Select Case q.CustomColumn.SettingValueType
                            Case SettingValueTypes.YesNo
                                o.LoadForm.GuestQuestionRadioButtons(q)
                            Case SettingValueTypes.DateTime
                                o.LoadForm.GuestQuestionDateTime(q)
                            Case SettingValueTypes.Date
                                o.LoadForm.GuestQuestionDateTime(q)
                            Case SettingValueTypes.Time
                                o.LoadForm.GuestQuestionDateTime(q)
                            Case SettingValueTypes.Int
                                o.LoadForm.GuestQuestionNumeric(q)
                            Case SettingValueTypes.Decimal
                                o.LoadForm.GuestQuestionNumeric(q)
                            Case SettingValueTypes.ListOptions
                                If q.CustomColumn.ShowOptionAsButton Then
                                    o.LoadForm.GuestQuestionOptionButton(q)
                                Else
                                    o.LoadForm.GuestQuestionOptionList(q)
                                End If
                            Case SettingValueTypes.SignatureBox
                                ' The stored image's ImageSys is converted to Boolean, where 0 is
                                ' False. With the skip-if-on-file option, AutoPopulate and such an
                                ' image present, the signature is passed over by stepping back
                                ' again.
                                If BDExtendedPropertyValueEx.GetValue(Of SignatureExistOptions)(q.ExtendedProperties, ExtendedProperties.SignatureExist, SignatureExistOptions.LoadIfOnFile) = SignatureExistOptions.SkipIfOnFile AndAlso q.AutoPopulate AndAlso o.CurrentUser.GuestImages.ContainsKey(q.QuestionSys) AndAlso o.CurrentUser.GuestImages(q.QuestionSys).ImageSys Then
                                    GuestBackButton()
                                Else
                                    Try
                                        'This call does nothing, but forcibly initializes the object (or Errors)
                                        SignaturePlus.InkSignature.TestInkOverlay()

                                        o.LoadForm.GuestQuestionSignature(q)
                                    Catch ex As Exception
                                        ' If the ink component fails to initialize, the question
                                        ' cannot be shown, so the flow steps back past it.
                                        Log.WriteLine(ex)

                                        GuestBackButton()
                                    End Try
                                End If
                            Case SettingValueTypes.Picture
                                ' Face picture questions follow the same on-file rule, read from
                                ' the UploadImageFace property. A failure while opening the form
                                ' also steps back past the question.
                                If BDExtendedPropertyValueEx.GetValue(Of GuestPictureExistsOptions)(q.ExtendedProperties, ExtendedProperties.UploadImageFace, GuestPictureExistsOptions.LoadIfOnFile) = GuestPictureExistsOptions.SkipIfOnFile AndAlso q.AutoPopulate AndAlso o.CurrentUser.GuestImages.ContainsKey(q.QuestionSys) AndAlso o.CurrentUser.GuestImages(q.QuestionSys).ImageSys Then
                                    GuestBackButton()
                                Else
                                    Try
                                        o.LoadForm.GuestQuestionFaceEnrollment(q)
                                    Catch ex As Exception
                                        Log.WriteLine(ex)

                                        GuestBackButton()
                                    End Try
                                End If
                            Case SettingValueTypes.Webcam
                                ' Webcam questions use the same rule with the VisitorPicture
                                ' property. GuestPictureWebcam rethrows its errors, so the Catch
                                ' here does run and steps back further.
                                If BDExtendedPropertyValueEx.GetValue(Of GuestPictureExistsOptions)(q.ExtendedProperties, ExtendedProperties.VisitorPicture, GuestPictureExistsOptions.LoadIfOnFile) = GuestPictureExistsOptions.SkipIfOnFile AndAlso q.AutoPopulate AndAlso o.CurrentUser.GuestImages.ContainsKey(q.QuestionSys) AndAlso o.CurrentUser.GuestImages(q.QuestionSys).ImageSys Then
                                    GuestBackButton()
                                Else
                                    Try
                                        o.LoadForm.GuestPictureWebcam(q)
                                    Catch ex As Exception
                                        Log.WriteLine(ex)

                                        GuestBackButton()
                                    End Try
                                End If
                            Case SettingValueTypes.DocumentViewer
                                ' A document question is passed over when the file-accepted option
                                ' is 0, the row has an answer and the database value is an empty
                                ' string. GuestNextButton skips forward on exactly the same test.
                                If BDExtendedPropertyValueEx.GetValue(Of FileAcceptedOptions)(q.ExtendedProperties, ExtendedProperties.AttachmentPath, FileAcceptedOptions.RequireEachTime) = 0 AndAlso GuestAnswerRow IsNot Nothing AndAlso GuestAnswerRow("Answer") <> "" AndAlso GuestAnswerRow("CustomColumnValueToDBType") = "" Then
                                    GuestBackButton()
                                Else
                                    o.LoadForm.GuestDocumentViewer(q)
                                End If
                            Case SettingValueTypes.WebPage
                                Try
                                    o.LoadForm.GuestWebPage(q)
                                Catch ex As Exception
                                    Log.WriteLine(ex)
                                    GuestBackButton()
                                End Try
                            Case SettingValueTypes.Video
                                'Only show the question if the video has not yet been watched
                                If Not BDExtendedPropertyValueEx.GetValue(Of Boolean)(q.ExtendedProperties, ExtendedProperties.VideoOnlyShowOnce) OrElse Not frmGuestQuestionVideo.CheckAlreadyWatched(q) Then
                                    Try
                                        o.LoadForm.GuestVideo(q)
                                    Catch ex As Exception
                                        Log.WriteLine(ex)
                                        GuestBackButton()
                                    End Try
                                Else
                                    ' The video has already been watched and show-once is set, so
                                    ' the flow steps back past it.
                                    GuestBackButton()
                                End If
                            Case Else
                                'backing up a question thru mapped columns
                                Select Case q.CustomColumn.MappedColumn

                                    Case CustomColumnMappedColumn.LastName

                                        g_CardSwiped = False

                                        ' With g_AnonymousVisitorName set, the name question is
                                        ' never reopened going back; the flow steps back past it.
                                        If g_AnonymousVisitorName Then
                                            GuestBackButton()
                                        Else
                                            ' Only users with the Guest flag reopen mapped-column
                                            ' questions going back; everyone else steps back past
                                            ' them.
                                            If o.CurrentUser.Guest Then
                                                o.LoadForm.GuestSignIn(q)
                                            Else
                                                'If a Guest can't go back to a location question, go back to the first question
                                                GuestBackButton()
                                            End If
                                        End If

                                    Case CustomColumnMappedColumn.Company

                                        If o.CurrentUser.Guest Then
                                            o.LoadForm.GuestCompany(q)
                                        Else
                                            'If a Guest can't go back to a location question, go back to the first question
                                            GuestBackButton()
                                        End If

                                    Case CustomColumnMappedColumn.UDFHereToSee

                                        If o.CurrentUser.Guest Then

                                            ' The here-to-see question reopens only when its
                                            ' profile property is positive; unlike in
                                            ' GuestNextButton, no default profile is looked up
                                            ' here. SetGuestHereToSeeProfile is called first
                                            ' because g_GuestHereToSeeProfile's DisplayType is
                                            ' read right after it.
                                            Dim iGuestHereToSeeProfile As Integer = BDExtendedPropertyValueEx.GetValue(Of Integer)(q.ExtendedProperties, ExtendedProperties.GuestHereToSeeProfile)

                                            If iGuestHereToSeeProfile > 0 Then
                                                SetGuestHereToSeeProfile(q.DisplayQuestion, iGuestHereToSeeProfile)

                                                If CInt(g_GuestHereToSeeProfile.Item("DisplayType")) = BasicData.GuestHereToSeeTypes.Buttons Then
                                                    o.LoadForm.GuestToSeeButton(q)
                                                Else
                                                    o.LoadForm.GuestToSee(q)
                                                End If
                                            Else
                                                'If a Guest can't go back to a location question, go back to the first question
                                                GuestBackButton()
                                            End If
                                        Else
                                            'If a Guest can't go back to a location question, go back to the first question
                                            GuestBackButton()
                                        End If

                                    Case CustomColumnMappedColumn.UserID

                                        If o.CurrentUser.Guest Then

                                            'Keep the UserID populated from previous entry
                                            o.LoadForm.AssignID(q)

                                        Else
                                            'If a Guest can't go back to a location question, go back to the first question
                                            GuestBackButton()
                                        End If

                                    Case CustomColumnMappedColumn.StatusLocation

                                        If o.CurrentUser.Guest Then
                                            If q.CustomColumn.ShowOptionAsButton Then
                                                o.LoadForm.GuestLocationButton(q)
                                            Else
                                                o.LoadForm.GuestLocationList(q)
                                            End If
                                        Else

                                            'If a Guest can't go back to a location question, go back to the first question
                                            GuestBackButton()
                                        End If

                                    Case CustomColumnMappedColumn.DOB

                                        If o.CurrentUser.Guest Then
                                            ' DOB uses the DemographicsWithTab group type instead
                                            ' of the column's own value type.
                                            o.LoadForm.GuestQuestionDateTime(q, BasicData.SettingGroupTypes.DemographicsWithTab)
                                        Else
                                            'If a Guest can't go back to a location question, go back to the first question
                                            GuestBackButton()
                                        End If

                                    Case CustomColumnMappedColumn.Address1

                                        ' Address parts are prefilled from the parsed ID card when
                                        ' one was read, matching what LoadFreeForm does going
                                        ' forward.
                                        If o.CurrentUser.IDCardParsedData IsNot Nothing Then
                                            o.LoadForm.GuestQuestionFreeForm(q, o.CurrentUser.IDCardParsedData.Address1)
                                        Else
                                            o.LoadForm.GuestQuestionFreeForm(q)
                                        End If

                                    Case CustomColumnMappedColumn.ZipCode

                                        If o.CurrentUser.IDCardParsedData IsNot Nothing Then
                                            o.LoadForm.GuestQuestionFreeForm(q, o.CurrentUser.IDCardParsedData.Zipcode)
                                        Else
                                            o.LoadForm.GuestQuestionFreeForm(q)
                                        End If

                                    Case CustomColumnMappedColumn.City

                                        If o.CurrentUser.IDCardParsedData IsNot Nothing Then
                                            o.LoadForm.GuestQuestionFreeForm(q, o.CurrentUser.IDCardParsedData.City)
                                        Else
                                            o.LoadForm.GuestQuestionFreeForm(q)
                                        End If

                                    Case CustomColumnMappedColumn.State

                                        If o.CurrentUser.IDCardParsedData IsNot Nothing Then
                                            o.LoadForm.GuestQuestionFreeForm(q, o.CurrentUser.IDCardParsedData.State)
                                        Else
                                            o.LoadForm.GuestQuestionFreeForm(q)
                                        End If

                                    Case Else
                                        o.LoadForm.GuestQuestionFreeForm(q)
                                End Select
                        End Select

                    End If

                End If

            Else

                'Can only log off if a staff member
                If Not o.CurrentUser.Guest Then

                    ' Only staff can log off by going back from the first question. LogOff(True)
                    ' runs before the main screen is shown.
                    LogOff(True)
                    ShowDefaultMainScreen()

                End If

            End If

        End If

        ' This runs for every outcome, including recursive skips. Recursive calls pass no form, so
        ' only the form that was pressed is closed, and only once.
        If previousForm IsNot Nothing Then previousForm.CloseMyself()

    End Sub

    ''' <summary>
    ''' Add QuestionSys of Next Question to g_AnsweringQuestions:
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub setNextQuestionIndex()

        ' Works out where the flow goes after the current question and records it in the answering
        ' list. The target comes from the question's decisions, keyed by the stored answer, or
        ' from its fixed NextQuestionSys. Nothing or -1 continues in list order, 0 and -2 are
        ' added unchanged, and -2 also flags the sign-in for cancelling. Any other value is a
        ' QuestionSys to jump to. This method moves g_GuestCurrentQuestionIndex only in the early
        ' branch below.
        Dim screeningResult As Integer?

        ' Cleared on every call, so alert text built for an earlier answer is not reused.
        _alertMessage = Nothing

        If Not HasAnsweringQuestions() Then
            ResetAnsweringQuestionsList()
        End If

        ' At the start (-1), or when the index is already at or past the end of the list, the
        ' index is only advanced and nothing is added. Example: after LoadGuestLoginQuestions the
        ' index is -1, so the first call sets it to 0 and GuestNextButton opens the first entry.
        If g_GuestCurrentQuestionIndex < 0 OrElse _
                (g_AnsweringQuestions IsNot Nothing AndAlso _
                g_AnsweringQuestions.Count >= 0 AndAlso _
                g_GuestCurrentQuestionIndex >= g_AnsweringQuestions.Count) Then
            g_GuestCurrentQuestionIndex += 1
            Exit Sub
        End If

        Dim iQuestionSys As Integer = GetQuestionSys(g_GuestCurrentQuestionIndex)

        If iQuestionSys > 0 Then

            Dim q As BasicData.BDQuestion = GetQuestion(iQuestionSys)
            Dim GuestAnswerRow As DataRow = g_GuestQuestionAnswers.Select(String.Format("QuestionSys='{0}'", q.QuestionSys)).FirstOrDefault

            Select Case q.CustomColumn.SettingValueType
                Case SettingValueTypes.YesNo

                    If GuestAnswerRow.Table.Columns.Contains("Answer") Then

                        Dim decision As Integer

                        ' Yes and No map to option keys -2 and -1, the OptionSys values their
                        ' decisions are looked up by. Anything else, including an empty answer,
                        ' uses 0. Example: the answer No with a decision {OptionSys -1 -> 25}
                        ' sends the flow to question 25.
                        Select Case GuestAnswerRow.Item("Answer")
                            Case "Yes"
                                decision = -2
                            Case "No"
                                decision = -1
                            Case Else
                                decision = 0
                        End Select

                        screeningResult = GetDecision(decision, q.Decisions)

                    Else
                        ' A table without an Answer column counts as -1, which continues in list
                        ' order.
                        screeningResult = -1
                    End If

                Case SettingValueTypes.ListOptions

                    If GuestAnswerRow.Table.Columns.Contains("CustomColumnOptionSys") Then

                        Dim decision As Integer

                        ' No option selected uses decision key 0; otherwise the option sys is
                        ' converted from its string form.
                        If IsDBNull(GuestAnswerRow("CustomColumnOptionSys")) Then
                            decision = 0
                        Else
                            decision = GuestAnswerRow("CustomColumnOptionSys").ToString
                        End If

                        screeningResult = GetDecision(decision, q.Decisions)

                    Else
                        screeningResult = -1
                    End If

                Case Else

                    ' For other types, a question with no fixed next question but with decisions
                    ' uses the decision for option 0. If that yields nothing, the fixed
                    ' NextQuestionSys is used when present.
                    If Not q.NextQuestionSys.HasValue AndAlso q.Decisions IsNot Nothing AndAlso q.Decisions.Count > 0 Then
                        screeningResult = GetDecision(0, q.Decisions)
                    End If

                    If Not screeningResult.HasValue AndAlso q.NextQuestionSys.HasValue Then
                        screeningResult = q.NextQuestionSys
                    End If

            End Select

            ' No target and -1 both continue in list order after this question.
            If Not screeningResult.HasValue OrElse screeningResult = -1 Then

                AddNextQuestionInListToAnsweringQuestionsList(q.QuestionSys)

            ElseIf screeningResult = 0 Then

                ' 0 is added to the list unchanged rather than treated as a QuestionSys to jump
                ' to.
                AddQuestionToAnsweringQuestionsList(screeningResult.Value)

            ElseIf screeningResult = -2 Then

                ' -2 marks a failed screening answer. It is added like 0, and _cancelSignIn makes
                ' GuestNextButton show the cancel screen instead of moving on.
                AddQuestionToAnsweringQuestionsList(screeningResult.Value)

                ' Screening Question / Pass Fail logic
                _cancelSignIn = True
                ' Build the email alert message
                If Not String.IsNullOrWhiteSpace(g_ScreeningAlertEmail) Then

                    ' Who was visiting
                    If String.IsNullOrWhiteSpace(o.CurrentUser.GuestName) Then
                        ' The alert starts with who tried to sign in. A blank GuestName is
                        ' reported as a staff member with FullName; otherwise
                        ' g_GuestUserTypeOption picks the visitor or patient wording. For any
                        ' other user type no header is written, and since &= on Nothing yields
                        ' just the appended text, the message begins with the kiosk line. The
                        ' kiosk, question and answer lines use HTML bold and italic tags, unlike
                        ' the plain header, and every line ends with Environment.NewLine.
                        _alertMessage = "A staff member just attempted to sign in on the Kiosk but they failed a screening question." & Environment.NewLine
                        _alertMessage &= "Staff Member: " & o.CurrentUser.FullName & Environment.NewLine
                    Else
                        If g_GuestUserTypeOption = UserTypes.Guest Then
                            _alertMessage = "A visitor just attempted to sign in on the Kiosk but they failed a screening question." & Environment.NewLine
                            _alertMessage &= "Visitor Name: " & o.CurrentUser.GuestName & Environment.NewLine
                        ElseIf g_GuestUserTypeOption = UserTypes.Patient Then
                            _alertMessage = "A patient just attempted to sign in on the Kiosk but they failed a screening question." & Environment.NewLine
                            _alertMessage &= "Patient Name: " & o.CurrentUser.GuestName & Environment.NewLine
                        End If
                    End If

                    ' Which Kiosk did this occur on 
                    _alertMessage &= "<b>" & "Kiosk" & "</b>: " & "<i>" & Environment.MachineName & "</i>" & Environment.NewLine

                    ' What was the question?
                    _alertMessage &= "<b>" & "Question" & "</b>: " & "<i>" & q.QuestionText & "</i>" & Environment.NewLine

                    ' What was the answer
                    _alertMessage &= "<b>" & "Answer" & "</b>: " & g_GuestQuestionAnswers.Select(String.Format("QuestionSys='{0}'", q.QuestionSys)).FirstOrDefault.Item("Answer") & Environment.NewLine

                End If

            Else

                ' Any other value is a QuestionSys to jump to and is passed along with the current
                ' QuestionSys. Example: a decision target of 40 makes question 40 the next entry,
                ' wherever it sits in g_BDGuestLoginQuestions.
                AddNextQuestionToAnsweringQuestionsList(q.QuestionSys, screeningResult.Value)

            End If

        End If

    End Sub

    ''' <summary>
    ''' Moves the flow forward one step and opens the next question's form. Each question type has
    ''' its own skip test. A skipped question calls GuestNextButton again with no form, so one press
    ''' can pass several questions, and the call that finds no question shows the confirmation. The
    ''' pressed form is closed once, at the end of this outermost call, after the next screen is up.
    ''' </summary>
    Public Sub GuestNextButton(Optional ByRef previousForm As frmBase = Nothing)

        ' Stays True unless a question is found or the cancel screen opens. An empty question
        ' list, the end of the answering list or an unusable entry all lead to GuestConfirmation.
        Dim blnShowConfirmation As Boolean = True

        If HasGuestLoginQuestions() Then

            'If I have come back from Logging In go back to registering
            If LoggedInForm IsNot Nothing Then
                LoggedInForm = Nothing
            End If

            ' This must run before the cancel check, because it sets _cancelSignIn and
            ' _alertMessage for the answer just given.
            setNextQuestionIndex()

            Try
                'Ignore this and pop Cancel form
                If _cancelSignIn Then
                    ' The flag is cleared before the cancel screen opens, so the next sign-in
                    ' starts without it. Exit Try skips the question lookup. GuestCancelSignIn
                    ' receives previousForm and closes it once the cancel screen is up.
                    _cancelSignIn = False
                    blnShowConfirmation = False
                    o.LoadForm.GuestCancelSignIn(previousForm, o.CurrentUser.Guest, _alertMessage)
                    Exit Try
                End If
                ' Only an index inside the answering list opens a question; otherwise the flow
                ' goes to the confirmation screen.
                If HasAnsweringQuestions AndAlso g_GuestCurrentQuestionIndex < g_AnsweringQuestions.Count Then

                    Dim iQuestionSys As Integer

                    iQuestionSys = GetQuestionSys(g_GuestCurrentQuestionIndex)

                    If iQuestionSys > 0 Then

                        Dim q As BDQuestion = GetQuestion(iQuestionSys)

                        If q IsNot Nothing Then

                            ' Any question found here, whether shown or skipped, turns off the
                            ' confirmation for this call; a skip's recursive call deals with the
                            ' end of the list itself.
                            blnShowConfirmation = False

                            Dim GuestAnswerRow As DataRow = g_GuestQuestionAnswers.Select(String.Format("QuestionSys='{0}'", q.QuestionSys)).FirstOrDefault
                            Dim skipBack As Boolean = False

                            ' skipBack is True while the earlier answer is inside its skip window.
                            ' A row with no confirmation time is tested from DateTime.MinValue, so
                            ' it skips only when HoursToSkip and DaysToSkip are both 0: 0 and 0
                            ' skip, while 2 hours asks again. A first pre-registration with
                            ' ShowToFirstPreReg is always asked. With no row, skipBack stays
                            ' False.
                            If GuestAnswerRow IsNot Nothing AndAlso Not IsDBNull(GuestAnswerRow("DateTimeVisitorConfirmed")) Then
                                skipBack = SkipQuestionUntil(CDate(GuestAnswerRow("DateTimeVisitorConfirmed")), q.HoursToSkip, q.DaysToSkip, q.ShowToFirstPreReg, o.CurrentUser.IsPreRegistration)
                            ElseIf GuestAnswerRow IsNot Nothing Then
                                'needs to be created/shown at least once, make sure it is
                                Dim timeTemp As DateTime = DateTime.MinValue
                                skipBack = SkipQuestionUntil(timeTemp, q.HoursToSkip, q.DaysToSkip, q.ShowToFirstPreReg, o.CurrentUser.IsPreRegistration)
                            End If

                            Select Case q.CustomColumn.SettingValueType

                                Case SettingValueTypes.Nothing

                                    'A question without a value type is not shown, go straight on to the next one
                                    GuestNextButton()
                                Case SettingValueTypes.YesNo

                                    ' A Yes/No question with SkipAnswered is skipped only when it
                                    ' has a stored database value, its skip window is still open,
                                    ' and its answer's decision does not lead to -2.
                                    If q.SkipAnswered Then

                                        If GuestAnswerRow IsNot Nothing AndAlso Not IsDBNull(GuestAnswerRow("CustomColumnValueToDBType")) AndAlso Not String.IsNullOrWhiteSpace(GuestAnswerRow("CustomColumnValueToDBType").ToString) Then

                                            If skipBack Then

                                                Dim decision As Integer
                                                Dim questionDecision As BasicData.BDQuestionDecision


                                                ' A stored '1' or '0' is turned back into Yes or No,
                                                ' so the decision key matches what
                                                ' setNextQuestionIndex will use. Any other value
                                                ' leaves Answer as it was.
                                                Select Case GuestAnswerRow.Item("CustomColumnValueToDBType")
                                                    Case "1"
                                                        GuestAnswerRow("Answer") = "Yes"
                                                    Case "0"
                                                        GuestAnswerRow("Answer") = "No"
                                                End Select
                                                Select Case GuestAnswerRow.Item("Answer")
                                                    Case "Yes"
                                                        decision = -2
                                                    Case "No"
                                                        decision = -1
                                                    Case Else
                                                        decision = 0
                                                End Select

                                                questionDecision = (From x As BasicData.BDQuestionDecision In q.Decisions
                                                    Where x.OptionSys = decision).FirstOrDefault()

                                                ' A stored answer whose decision leads to -2, a
                                                ' failed screening answer, is shown again rather
                                                ' than skipped. Any other decision, or none, moves
                                                ' on to the next question.
                                                If questionDecision IsNot Nothing AndAlso questionDecision.NextQuestionSys = -2 Then

                                                    o.LoadForm.GuestQuestionRadioButtons(q)
                                                    q.QuestionShown = True

                                                Else
                                                    GuestNextButton()
                                                End If

                                            Else
                                                o.LoadForm.GuestQuestionRadioButtons(q)
                                                q.QuestionShown = True
                                            End If

                                        Else
                                            o.LoadForm.GuestQuestionRadioButtons(q)
                                            q.QuestionShown = True
                                        End If

                                    Else
                                        o.LoadForm.GuestQuestionRadioButtons(q)
                                    End If

                                Case SettingValueTypes.DateTime

                                    If q.SkipAnswered Then

                                        ' A date-time answer counts only when it is neither DBNull
                                        ' nor empty; skipBack then decides.
                                        If GuestAnswerRow IsNot Nothing AndAlso Not IsDBNull(GuestAnswerRow("Answer")) AndAlso Convert.ToString(GuestAnswerRow("Answer")) <> "" Then

                                            If skipBack Then
                                                GuestNextButton()
                                            Else
                                                o.LoadForm.GuestQuestionDateTime(q)
                                            End If

                                        Else
                                            o.LoadForm.GuestQuestionDateTime(q)
                                        End If

                                    Else
                                        o.LoadForm.GuestQuestionDateTime(q)
                                    End If

                                Case SettingValueTypes.Date

                                    If q.SkipAnswered Then

                                        'Get date from Question or set to date.min if nothing
                                        Dim dQuest As Date = Date.MinValue
                                        ' dQuest is the question's default date, or MinValue when
                                        ' it has none. CDate throws when DefaultValue is not a
                                        ' date, and the Catch below then moves to the next
                                        ' question.
                                        If q.DefaultValue IsNot Nothing AndAlso CDate(q.DefaultValue) > dQuest Then dQuest = CDate(q.DefaultValue)


                                        'if dob see if user has answered a younger dob
                                        '  for visitor and staff only
                                        If q.CustomColumn.MappedColumnName = "DOB" Then

                                            ' A DOB later than the default is taken as known and
                                            ' skipped without checking any skip window. When the
                                            ' unique-visitor filter uses name and DOB, it is
                                            ' always asked. Example: a stored DOB after the
                                            ' default skips, while a stored MinValue asks.
                                            If g_GuestUniqueVisitorFilter <> UniqueVisitorFilters.NameAndDOB AndAlso o.CurrentUser.GuestDOB > dQuest Then

                                                'accommodate changing birthdays, do not ask again
                                                GuestNextButton()

                                            Else
                                                ' GuestDOB is default date, so ask the question
                                                o.LoadForm.GuestQuestionDateTime(q)

                                            End If

                                        Else
                                            ' Other date questions use the same
                                            ' answer-then-skipBack test as DateTime questions.
                                            If GuestAnswerRow IsNot Nothing AndAlso Not IsDBNull(GuestAnswerRow("Answer")) AndAlso Convert.ToString(GuestAnswerRow("Answer")) <> "" Then

                                                If skipBack Then
                                                    GuestNextButton()
                                                Else
                                                    o.LoadForm.GuestQuestionDateTime(q)
                                                End If

                                            Else
                                                o.LoadForm.GuestQuestionDateTime(q)
                                            End If

                                        End If

                                    Else
                                        o.LoadForm.GuestQuestionDateTime(q)
                                    End If

                                Case SettingValueTypes.Time

                                    If q.SkipAnswered Then

                                        If GuestAnswerRow IsNot Nothing AndAlso Not IsDBNull(GuestAnswerRow("Answer")) AndAlso Convert.ToString(GuestAnswerRow("Answer")) <> "" Then

                                            If skipBack Then
                                                GuestNextButton()
                                            Else
                                                o.LoadForm.GuestQuestionDateTime(q)
                                            End If

                                        Else
                                            o.LoadForm.GuestQuestionDateTime(q)
                                        End If

                                    Else
                                        o.LoadForm.GuestQuestionDateTime(q)
                                    End If

                                Case SettingValueTypes.Int

                                    If q.SkipAnswered Then

                                        ' A numeric answer only needs to be non-DBNull, so an
                                        ' empty string still counts as answered and skipBack
                                        ' decides.
                                        If GuestAnswerRow IsNot Nothing AndAlso Not IsDBNull(GuestAnswerRow("Answer")) Then

                                            If skipBack Then
                                                GuestNextButton()
                                            Else
                                                o.LoadForm.GuestQuestionNumeric(q)
                                            End If

                                        Else
                                            o.LoadForm.GuestQuestionNumeric(q)
                                        End If

                                    Else
                                        o.LoadForm.GuestQuestionNumeric(q)
                                    End If

                                Case SettingValueTypes.Decimal

                                    If q.SkipAnswered Then

                                        If GuestAnswerRow IsNot Nothing AndAlso Not IsDBNull(GuestAnswerRow("Answer")) Then

                                            If skipBack Then

                                                ' DANGER - Don't skip temperature
                                                If q.RequiresTemperature Then
                                                    Dim dblCurrentAnswer As Decimal = 0
                                                    ' A stored temperature is skipped only when it
                                                    ' parses and lies within g_TemperatureMin to
                                                    ' g_TemperatureMax, inclusive. Example: with limits
                                                    ' 97 and 100.4, a stored 98.6 skips, while 101.2 or
                                                    ' unparseable text reopens the question.
                                                    If Decimal.TryParse(GuestAnswerRow("Answer").ToString, dblCurrentAnswer) Then

                                                        '// check that answer is within range, if so go ahead
                                                        If dblCurrentAnswer < g_TemperatureMin OrElse dblCurrentAnswer > g_TemperatureMax Then
                                                            o.LoadForm.GuestQuestionNumeric(q)
                                                        Else
                                                            'we have answer, so skip
                                                            GuestNextButton()
                                                        End If
                                                    Else
                                                        'we don't have a usable answer, so ask
                                                        o.LoadForm.GuestQuestionNumeric(q)
                                                    End If

                                                Else
                                                    GuestNextButton()
                                                End If
                                            Else
                                                o.LoadForm.GuestQuestionNumeric(q)
                                            End If

                                        Else
                                            o.LoadForm.GuestQuestionNumeric(q)
                                        End If

                                    Else
                                        o.LoadForm.GuestQuestionNumeric(q)
                                    End If

                                Case SettingValueTypes.ListOptions

                                    If q.SkipAnswered Then

                                        ' A list answer counts as given when an option sys is
                                        ' stored, whatever the text is.
                                        If GuestAnswerRow IsNot Nothing AndAlso Not IsDBNull(GuestAnswerRow("CustomColumnOptionSys")) Then

                                            If skipBack Then

                                                Dim decision As Integer
                                                Dim questionDecision As BasicData.BDQuestionDecision

                                                If IsDBNull(GuestAnswerRow("CustomColumnOptionSys")) Then
                                                    decision = 0
                                                Else
                                                    decision = GuestAnswerRow("CustomColumnOptionSys").ToString
                                                End If

                                                questionDecision = (From x As BasicData.BDQuestionDecision In q.Decisions
                                                    Where x.OptionSys = decision).FirstOrDefault()

                                                ' As with Yes/No, an option whose decision leads to
                                                ' -2 is shown again instead of being skipped.
                                                If questionDecision IsNot Nothing AndAlso questionDecision.NextQuestionSys = -2 Then
                                                    If q.CustomColumn.ShowOptionAsButton Then
                                                        o.LoadForm.GuestQuestionOptionButton(q)
                                                    Else
                                                        o.LoadForm.GuestQuestionOptionList(q)
                                                    End If
                                                Else
                                                    GuestNextButton()
                                                End If

                                            Else
                                                If q.CustomColumn.ShowOptionAsButton Then
                                                    o.LoadForm.GuestQuestionOptionButton(q)
                                                Else
                                                    o.LoadForm.GuestQuestionOptionList(q)
                                                End If
                                            End If

                                        Else
                                            If q.CustomColumn.ShowOptionAsButton Then
                                                o.LoadForm.GuestQuestionOptionButton(q)
                                            Else
                                                o.LoadForm.GuestQuestionOptionList(q)
                                            End If
                                        End If

                                    Else
                                        If q.CustomColumn.ShowOptionAsButton Then
                                            o.LoadForm.GuestQuestionOptionButton(q)
                                        Else
                                            o.LoadForm.GuestQuestionOptionList(q)
                                        End If
                                    End If

                                Case SettingValueTypes.SignatureBox

                                    ' There are three outcomes. An image on file with the skip
                                    ' option and AutoPopulate skips without touching the ink
                                    ' component. SkipAnswered with an open window also skips.
                                    ' Otherwise the ink overlay is initialized and the form is
                                    ' shown.
                                    If BDExtendedPropertyValueEx.GetValue(Of SignatureExistOptions)(q.ExtendedProperties, ExtendedProperties.SignatureExist, SignatureExistOptions.LoadIfOnFile) = SignatureExistOptions.SkipIfOnFile AndAlso q.AutoPopulate AndAlso o.CurrentUser.GuestImages.ContainsKey(q.QuestionSys) AndAlso o.CurrentUser.GuestImages(q.QuestionSys).ImageSys Then
                                        GuestNextButton()
                                    Else
                                        Try
                                            'This call does nothing, but forcibly initializes the object (or Errors)
                                            'This requires a SECOND initialization due to the singleton pattern and the way the demographics question posts back to the page and calls GuestBackButton skipping SignaturePlus initialization

                                            If q.SkipAnswered AndAlso skipBack Then
                                                'we already have the answer do nothing because skipBack=true forces it to the next question
                                                GuestNextButton()
                                            Else
                                                SignaturePlus.InkSignature.TestInkOverlay()

                                                o.LoadForm.GuestQuestionSignature(q)
                                            End If
                                        Catch ex As Exception
                                            Log.WriteLine(ex)
                                            ' Any failure passes over the signature to the next
                                            ' question rather than stopping the flow.
                                            GuestNextButton()
                                        End Try
                                    End If

                                Case SettingValueTypes.Picture

                                    Try

                                        ' A face picture is skipped only with SkipAnswered, an
                                        ' open window and a stored answer.
                                        ' GuestQuestionFaceEnrollment catches its own errors, so
                                        ' this Catch sees only failures in the test itself.
                                        If q.SkipAnswered AndAlso skipBack AndAlso GuestAnswerRow IsNot Nothing AndAlso Not IsDBNull(GuestAnswerRow("Answer")) Then
                                            GuestNextButton()
                                        Else
                                            o.LoadForm.GuestQuestionFaceEnrollment(q)
                                        End If
                                    Catch ex As Exception
                                        Log.WriteLine(ex)
                                        GuestNextButton()
                                    End Try

                                Case SettingValueTypes.Webcam

                                    If BDExtendedPropertyValueEx.GetValue(Of GuestPictureExistsOptions)(q.ExtendedProperties, ExtendedProperties.VisitorPicture, GuestPictureExistsOptions.LoadIfOnFile) = GuestPictureExistsOptions.SkipIfOnFile AndAlso q.AutoPopulate AndAlso o.CurrentUser.GuestImages.ContainsKey(q.QuestionSys) AndAlso o.CurrentUser.GuestImages(q.QuestionSys).ImageSys Then
                                        GuestNextButton()
                                    Else
                                        Try
                                            If q.SkipAnswered AndAlso skipBack Then
                                                GuestNextButton()
                                            Else
                                                o.LoadForm.GuestPictureWebcam(q)
                                            End If
                                        Catch ex As Exception
                                            Log.WriteLine(ex)
                                            GuestNextButton()
                                        End Try
                                    End If

                                Case SettingValueTypes.DocumentViewer

                                    ' The file-accepted option is read from the AttachmentPath
                                    ' property, with RequireEachTime as the default.
                                    Dim iFileAccepted As FileAcceptedOptions = BDExtendedPropertyValueEx.GetValue(Of FileAcceptedOptions)(q.ExtendedProperties, ExtendedProperties.AttachmentPath, FileAcceptedOptions.RequireEachTime)

                                    ' The outer test skips at once when the option is 0, the row
                                    ' has an answer and the database value is empty. Otherwise the
                                    ' inner test skips when SkipAnswered is set and the answer is
                                    ' not empty, or when a row exists and the option is
                                    ' SkipIfAgreedOnIt. Both skip paths first store the column's
                                    ' FileSys as the answer and as the database value.
                                    If iFileAccepted <> 0 OrElse
                                            Not (GuestAnswerRow IsNot Nothing AndAlso
                                                 Convert.ToString(GuestAnswerRow("Answer")) <> "" AndAlso
                                                 Convert.ToString(GuestAnswerRow("CustomColumnValueToDBType")) = "") Then

                                        Try
                                            ' Or evaluates both sides, which is harmless here
                                            ' because each side checks the row for Nothing itself.
                                            If (GuestAnswerRow IsNot Nothing AndAlso q.SkipAnswered AndAlso Convert.ToString(GuestAnswerRow("Answer")) <> "") Or (GuestAnswerRow IsNot Nothing AndAlso iFileAccepted = FileAcceptedOptions.SkipIfAgreedOnIt) Then
                                                GuestAnswerRow("Answer") = q.CustomColumn.FileSys
                                                GuestAnswerRow("CustomColumnValueToDBType") = q.CustomColumn.FileSys
                                                GuestNextButton()
                                            Else
                                                o.LoadForm.GuestDocumentViewer(q)
                                            End If
                                        Catch ex As Exception
                                            Log.WriteLine(ex)
                                            GuestNextButton()
                                        End Try

                                    Else

                                        ' The row is never Nothing here, because the outer test
                                        ' reaches this branch only with a row present.
                                        GuestAnswerRow("Answer") = q.CustomColumn.FileSys
                                        GuestAnswerRow("CustomColumnValueToDBType") = q.CustomColumn.FileSys
                                        GuestNextButton()

                                    End If

                                Case SettingValueTypes.WebPage

                                    Try
                                        If q.SkipAnswered AndAlso skipBack Then
                                            GuestNextButton()
                                        Else
                                            o.LoadForm.GuestWebPage(q)
                                        End If
                                    Catch ex As Exception
                                        Log.WriteLine(ex)
                                        GuestNextButton()
                                    End Try

                                Case SettingValueTypes.Video

                                    'Only show the question if the video has not yet been watched
                                    If Not BDExtendedPropertyValueEx.GetValue(Of Boolean)(q.ExtendedProperties, ExtendedProperties.VideoOnlyShowOnce) OrElse Not frmGuestQuestionVideo.CheckAlreadyWatched(q) Then
                                        Try
                                            If q.SkipAnswered AndAlso skipBack Then
                                                GuestNextButton()
                                            Else
                                                o.LoadForm.GuestVideo(q)
                                            End If
                                        Catch ex As Exception
                                            Log.WriteLine(ex)
                                            GuestNextButton()
                                        End Try
                                    Else
                                        GuestNextButton()
                                    End If

                                Case Else

                                    Select Case q.CustomColumn.MappedColumn

                                        Case CustomColumnMappedColumn.LastName

                                            ' The name question is shown to anyone without a user
                                            ' record (UserSys 0 or less) and to guests; a known
                                            ' staff user skips it.
                                            If o.CurrentUser.UserSys <= 0 OrElse o.CurrentUser.Guest Then
                                                o.LoadForm.GuestSignIn(q)
                                            Else
                                                GuestNextButton()
                                            End If

                                        ' Users who are not guests always skip the company
                                        ' question. Guests skip it only with SkipAnswered, a
                                        ' company on record and the user's DateUpdated still
                                        ' inside the window; the answer row's time is not used.
                                        Case CustomColumnMappedColumn.Company

                                            'skip if last visitor or vol was signed in or updated within a certain time
                                            'If xmin = 0, dont skip
                                            'If xmin = 10 and last updated was 7 min ago, skip
                                            'if xmin = 10 and last update was 20 min ago, ask
                                            'if xmin = 10 and guest name is blank = new visitor, ask
                                            If Not o.CurrentUser.Guest OrElse _
                                                (q.SkipAnswered AndAlso
                                                   Not String.IsNullOrWhiteSpace(o.CurrentUser.GuestCompany) AndAlso
                                                   o.CurrentUser.DateUpdated IsNot Nothing AndAlso
                                                   SkipQuestionUntil(o.CurrentUser.DateUpdated.Value, q.HoursToSkip, q.DaysToSkip, q.ShowToFirstPreReg, o.CurrentUser.IsPreRegistration)) Then
                                                GuestNextButton()
                                            Else
                                                o.LoadForm.GuestCompany(q)
                                            End If

                                        Case CustomColumnMappedColumn.UDFHereToSee

                                            If o.CurrentUser.Guest Then

                                                ' The profile sys comes from the question's
                                                ' GuestHereToSeeProfile extended property.
                                                Dim iGuestHereToSeeProfile As Integer = BDExtendedPropertyValueEx.GetValue(Of Integer)(q.ExtendedProperties, ExtendedProperties.GuestHereToSeeProfile)

                                                'Try default value if HereToSeeProfile not set
                                                If iGuestHereToSeeProfile <= 0 Then
                                                    ' With no profile on the question, the
                                                    ' organization's default profile, or else its first
                                                    ' one, is used and saved to the database as this
                                                    ' question's property.
                                                    iGuestHereToSeeProfile = GetDefaultHereToSeeProfile()

                                                    If iGuestHereToSeeProfile > 0 Then
                                                        Dim propertiesToInsert As New List(Of BDQuestionExtendedProperty)
                                                        BDExtendedPropertyValueEx.AddUpdateValue(propertiesToInsert, q.QuestionSys, ExtendedProperties.GuestHereToSeeProfile, iGuestHereToSeeProfile)
                                                        daBoard.SaveExtendedPropertiesValues(propertiesToInsert)
                                                    End If
                                                End If

                                                'skip the here to see question when it was answered recently
                                                If iGuestHereToSeeProfile > 0 Then
                                                    ' Skipping needs SkipAnswered, a chosen contact or
                                                    ' group, and a DateUpdated inside the window.
                                                    ' Otherwise the profile is set and its DisplayType
                                                    ' picks the button or list form.
                                                    If q.SkipAnswered AndAlso _
                                                        ((o.CurrentUser.GuestToSeeContactSys <> 0) OrElse (o.CurrentUser.GuestToSeeGroupSys <> 0)) _
                                                            AndAlso (o.CurrentUser.DateUpdated IsNot Nothing) Then

                                                        If SkipQuestionUntil(o.CurrentUser.DateUpdated.Value, q.HoursToSkip, q.DaysToSkip, q.ShowToFirstPreReg, o.CurrentUser.IsPreRegistration) Then
                                                            GuestNextButton()
                                                        Else
                                                            SetGuestHereToSeeProfile(q.DisplayQuestion, iGuestHereToSeeProfile)

                                                            If CInt(g_GuestHereToSeeProfile.Item("DisplayType")) = BasicData.GuestHereToSeeTypes.Buttons Then
                                                                o.LoadForm.GuestToSeeButton(q)
                                                            Else
                                                                o.LoadForm.GuestToSee(q)
                                                            End If
                                                        End If
                                                    Else

                                                        SetGuestHereToSeeProfile(q.DisplayQuestion, iGuestHereToSeeProfile)

                                                        If CInt(g_GuestHereToSeeProfile.Item("DisplayType")) = BasicData.GuestHereToSeeTypes.Buttons Then
                                                            o.LoadForm.GuestToSeeButton(q)
                                                        Else
                                                            o.LoadForm.GuestToSee(q)
                                                        End If
                                                    End If
                                                Else

                                                    'If there is no GuestToSee list, go to the Nextbutton to get to the location question
                                                    GuestNextButton()

                                                End If
                                            Else

                                                'Ignore this question for pre-registrations
                                                GuestNextButton()

                                            End If

                                        Case CustomColumnMappedColumn.UserID

                                            ' Users who are not guests always skip the ID
                                            ' question. Guests skip it only with SkipAnswered, an
                                            ' ID on record and skipBack True; since skipBack is
                                            ' False when there is no answer row, a guest with no
                                            ' row is always asked.
                                            If Not o.CurrentUser.Guest OrElse _
                                                (q.SkipAnswered AndAlso _
                                                    Not String.IsNullOrWhiteSpace(o.CurrentUser.UserID) AndAlso skipBack) Then 'only skip forward if not 1st time
                                                GuestNextButton()
                                            Else

                                                o.LoadForm.AssignID(q)

                                            End If

                                        Case CustomColumnMappedColumn.StatusLocation
                                            ' The location question uses the same skip rules as
                                            ' the company question: users who are not guests
                                            ' always skip it, and guests skip it only when a
                                            ' recent location is on record.
                                            If Not o.CurrentUser.Guest OrElse _
                                                (q.SkipAnswered AndAlso _
                                                    Not String.IsNullOrWhiteSpace(o.CurrentUser.StatusLocation) AndAlso
                                                    o.CurrentUser.DateUpdated IsNot Nothing AndAlso
                                                    SkipQuestionUntil(o.CurrentUser.DateUpdated.Value, q.HoursToSkip, q.DaysToSkip, q.ShowToFirstPreReg, o.CurrentUser.IsPreRegistration)) Then
                                                GuestNextButton()
                                            Else
                                                If q.CustomColumn.ShowOptionAsButton Then
                                                    o.LoadForm.GuestLocationButton(q)
                                                Else
                                                    o.LoadForm.GuestLocationList(q)
                                                End If
                                            End If

                                        ' Guests skip DOB only when all of these hold: the filter
                                        ' is not name-and-DOB, SkipAnswered is set, DateUpdated is
                                        ' known, the DOB differs from the question's default, and
                                        ' DateUpdated is inside the window. Users who are not
                                        ' guests always skip it. A DefaultValue that is not a date
                                        ' makes CDate throw, and the Catch then moves on.
                                        Case CustomColumnMappedColumn.DOB
                                            'edited to handle changing birthdays
                                            If Not o.CurrentUser.Guest OrElse _
                                                (g_GuestUniqueVisitorFilter <> UniqueVisitorFilters.NameAndDOB AndAlso
                                                  (q.SkipAnswered AndAlso
                                                   o.CurrentUser.DateUpdated IsNot Nothing AndAlso
                                                   o.CurrentUser.GuestDOB <> CDate(q.DefaultValue)) AndAlso
                                                   SkipQuestionUntil(o.CurrentUser.DateUpdated.Value, q.HoursToSkip, q.DaysToSkip, q.ShowToFirstPreReg, o.CurrentUser.IsPreRegistration)) Then
                                                GuestNextButton()
                                            Else
                                                o.LoadForm.GuestQuestionDateTime(q, BasicData.SettingGroupTypes.DemographicsWithTab)
                                            End If

                                        Case Else

                                            ' A free-form answer counts when its text is not blank
                                            ' or an option is stored, and the skip also needs
                                            ' skipBack.
                                            If q.SkipAnswered Then

                                                If GuestAnswerRow IsNot Nothing Then

                                                    'If t&s of 1.2, prevents from going back
                                                    If ((Not IsDBNull(GuestAnswerRow("Answer")) AndAlso Not String.IsNullOrWhiteSpace(GuestAnswerRow("Answer").ToString)) OrElse Not IsDBNull(GuestAnswerRow("CustomColumnOptionSys"))) AndAlso skipBack Then
                                                        GuestNextButton()
                                                    Else
                                                        LoadFreeForm(q)
                                                    End If

                                                Else
                                                    LoadFreeForm(q)
                                                End If

                                            Else
                                                LoadFreeForm(q)
                                            End If

                                    End Select

                            End Select


                        End If

                    End If

                End If

            Catch ex As Exception
                ' Any unexpected error is logged and the flow tries the next question instead of
                ' stopping on this one.
                Log.WriteLine(ex)

                GuestNextButton()
            End Try

        End If

        ' With an immediate confirmation (timeout below 1), GuestConfirmation runs the confirm
        ' handler synchronously. The pressed form is therefore reduced to a please-wait message
        ' and repainted with Update, so the message is on screen before that work starts.
        If blnShowConfirmation Then
            If g_GuestConfirmTimeout < 1 AndAlso previousForm IsNot Nothing Then
                For Each item As Control In previousForm.Controls

                    item.Visible = False

                Next

                ' Controls.Find with False searches only direct children, so a form without a
                ' top-level lblError shows no message.
                Dim _lblError As Label = CType(previousForm.Controls.Find("lblError", False).FirstOrDefault, Label)
                If _lblError IsNot Nothing Then
                    _lblError.Visible = True

                    GlobalMessages.ApplySettings(GlobalMessages.LabelMessages.PleaseWaitWhileSigningIn, _lblError, True)
                End If

                previousForm.Update()
            End If

            o.LoadForm.GuestConfirmation()
        End If

        ' Closing happens after the next question, cancel screen or confirmation is up.
        If previousForm IsNot Nothing Then previousForm.CloseMyself()

    End Sub

    ''' <summary>
    ''' Opens a free-form question. Address, zip code, city or state are prefilled from the parsed
    ''' ID card when there is one; other columns, or no card, open with no prefill.
    ''' </summary>
    Private Sub LoadFreeForm(ByVal q As BasicData.BDQuestion)

        Select Case q.CustomColumn.MappedColumn
            ' auto populate failed so passing in blank as data to display
            Case CustomColumnMappedColumn.Address1
                If o.CurrentUser.IDCardParsedData IsNot Nothing Then
                    o.LoadForm.GuestQuestionFreeForm(q, o.CurrentUser.IDCardParsedData.Address1)
                Else
                    o.LoadForm.GuestQuestionFreeForm(q)
                End If
            Case CustomColumnMappedColumn.ZipCode
                If o.CurrentUser.IDCardParsedData IsNot Nothing Then
                    o.LoadForm.GuestQuestionFreeForm(q, o.CurrentUser.IDCardParsedData.Zipcode)
                Else
                    o.LoadForm.GuestQuestionFreeForm(q)
                End If
            Case CustomColumnMappedColumn.City
                If o.CurrentUser.IDCardParsedData IsNot Nothing Then
                    o.LoadForm.GuestQuestionFreeForm(q, o.CurrentUser.IDCardParsedData.City)
                Else
                    o.LoadForm.GuestQuestionFreeForm(q)
                End If
            Case CustomColumnMappedColumn.State

                If o.CurrentUser.IDCardParsedData IsNot Nothing Then
                    o.LoadForm.GuestQuestionFreeForm(q, o.CurrentUser.IDCardParsedData.State)
                Else
                    o.LoadForm.GuestQuestionFreeForm(q)
                End If

            Case Else
                o.LoadForm.GuestQuestionFreeForm(q)
        End Select
    End Sub
#End Region

#Region "Guest Question Input"

    ''' <summary>
    ''' Always builds a new login form with the given form type and card number. A failure goes
    ''' straight to the default main screen without a retry. No active form is registered here.
    ''' </summary>
    Public Sub UserNamePasswordLogin(ByVal formType As Integer, Optional ByVal strCard As String = "")

        Try
            UsernamePasswordLoginForm = New frmUserNamePasswordLogin
            UsernamePasswordLoginForm.FormType = formType
            UsernamePasswordLoginForm.CardID = strCard
            UsernamePasswordLoginForm.Show()
            UsernamePasswordLoginForm.BringToFront()
        Catch ex As Exception
            Log.WriteLine(ex)

            ShowDefaultMainScreen()
            Exit Sub
        End Try

    End Sub
    ''' <summary>
    ''' Card enrollment with user type 0.
    ''' </summary>
    Public Sub CardEnrollment()
        CardEnrollment(0)
    End Sub
    ''' <summary>
    ''' Always a new form. The retry instance gets no userTypeSys, so it keeps its own default.
    ''' </summary>
    Public Sub CardEnrollment(ByVal userTypeSys As Integer)
        CardEnrollmentForm = New frmCardEnrollment
        FPAuthenticationHandlers.SetActiveForm(CardEnrollmentForm)

        Try
            CardEnrollmentForm.userTypeSys = userTypeSys
            CardEnrollmentForm.Show()
            CardEnrollmentForm.Activate()
            CardEnrollmentForm.BringToFront()
        Catch ex As Exception
            Log.WriteLine(ex)

            Try
                CardEnrollmentForm = New frmCardEnrollment
                CardEnrollmentForm.Show()
                CardEnrollmentForm.BringToFront()
            Catch ex1 As Exception
                Log.WriteLine(ex1)

                ShowDefaultMainScreen()
                Exit Sub
            End Try
        End Try
    End Sub

    ''' <summary>
    ''' Builds a new fingerprint enrollment form from the admin flag, user and edit flag, and calls
    ''' AssignEvents before Show. There is no retry; a failure goes to the default main screen.
    ''' </summary>
    Public Sub FingerPrintEnrollment(ByVal isAdmin As Boolean, Optional ByVal user As User = Nothing, Optional ByVal allowEdit As Boolean = False)
        FingerPrintsEnrollmentForm = New frmFingerPrintEnrollment(isAdmin, user, allowEdit)
        FPAuthenticationHandlers.SetActiveForm(FingerPrintsEnrollmentForm)

        Try
            FingerPrintsEnrollmentForm.AssignEvents()
            FingerPrintsEnrollmentForm.Show()
            FingerPrintsEnrollmentForm.Activate()
            FingerPrintsEnrollmentForm.BringToFront()
        Catch ex As Exception
            Log.WriteLine(ex)
            ShowDefaultMainScreen()
        End Try
    End Sub

    ''' <summary>
    ''' Only creates the confirmation form and registers it; nothing here shows it.
    ''' </summary>
    Public Sub FingerPrintRegConfirm()
        FingerPrintRegConfirmForm = New frmFingerPrintRegConfirm
        FPAuthenticationHandlers.SetActiveForm(FingerPrintRegConfirmForm)
    End Sub

    ''' <summary>
    ''' Shows the name question. A disposed instance is replaced, and the question is set before
    ''' Show on both the first attempt and the retry.
    ''' </summary>
    Public Sub GuestSignIn(ByVal question As BasicData.BDQuestion)

        If GuestSignInForm Is Nothing OrElse GuestSignInForm.IsDisposed Then
            GuestSignInForm = New frmGuestSignIn
        End If
        FPAuthenticationHandlers.SetActiveForm(GuestSignInForm)

        Try

            GuestSignInForm.Question = question
            GuestSignInForm.Show()
            GuestSignInForm.Activate()
            GuestSignInForm.BringToFront()
        Catch ex As Exception
            Log.WriteLine(ex)

            Try
                GuestSignInForm = New frmGuestSignIn
                GuestSignInForm.Question = question
                GuestSignInForm.Show()
                GuestSignInForm.BringToFront()
            Catch ex1 As Exception
                Log.WriteLine(ex1)

                ShowDefaultMainScreen()
                Exit Sub
            End Try
        End Try

    End Sub

    ''' <summary>
    ''' Shows the sign-out screen, then closes previousForm once it is up; the retry path leaves
    ''' previousForm open.
    ''' </summary>
    Public Sub GuestSignOut(Optional ByRef previousForm As frmBase = Nothing)
        If GuestSignOutForm Is Nothing OrElse GuestSignOutForm.IsDisposed Then
            GuestSignOutForm = New frmGuestSignOut
        End If
        FPAuthenticationHandlers.SetActiveForm(GuestSignOutForm)

        Try
            GuestSignOutForm.Show()
            GuestSignOutForm.Activate()
            GuestSignOutForm.BringToFront()

            If previousForm IsNot Nothing Then previousForm.CloseMyself()
        Catch ex As Exception
            Log.WriteLine(ex)

            Try
                GuestSignOutForm = New frmGuestSignOut
                GuestSignOutForm.Show()
                GuestSignOutForm.BringToFront()
            Catch ex1 As Exception
                Log.WriteLine(ex1)

                ShowDefaultMainScreen()
                Exit Sub
            End Try
        End Try

    End Sub

    ''' <summary>
    ''' Free-form question with no prefilled data.
    ''' </summary>
    Public Sub GuestQuestionFreeForm(ByVal question As BasicData.BDQuestion)
        GuestQuestionFreeForm(question, "")
    End Sub

    ''' <summary>
    ''' Always a new free-form form. mappedData is assigned only when it is not empty, so an empty
    ''' string leaves the form's own default. QuestionShown is set only after a successful show.
    ''' </summary>
    Public Sub GuestQuestionFreeForm(ByVal question As BasicData.BDQuestion, ByVal mappedData As String)

        Dim oFreeForm As New frmGuestQuestionFreeForm
        FPAuthenticationHandlers.SetActiveForm(oFreeForm)

        Try
            oFreeForm.Question = question
            If Not String.IsNullOrEmpty(mappedData) Then
                oFreeForm.MappedData = mappedData
            End If
            oFreeForm.Show()

            oFreeForm.BringToFront()
            question.QuestionShown = True
        Catch ex As Exception
            Log.WriteLine(ex)

            ShowDefaultMainScreen()
            Exit Sub
        End Try

    End Sub

    ''' <summary>
    ''' Load GuestQuestionSignature Form
    ''' </summary>
    ''' <param name="question"></param>
    ''' <remarks></remarks>
    Public Sub GuestQuestionSignature(ByVal question As BasicData.BDQuestion)

        ' A new signature form each time. It is declared as Form for SetActiveForm and cast back
        ' to set the question.
        Try
            Dim form As Form = New frmGuestQuestionSignature
            FPAuthenticationHandlers.SetActiveForm(form)

            Dim GuestQuestionSignatureForm As frmGuestQuestionSignature = CType(form, frmGuestQuestionSignature)

            GuestQuestionSignatureForm.Question = question
            GuestQuestionSignatureForm.Show()
            GuestQuestionSignatureForm.BringToFront()
            question.QuestionShown = True
        Catch ex As Exception
            Log.WriteLine(ex)

            ShowDefaultMainScreen()
            Exit Sub
        End Try
    End Sub

    ''' <summary>
    ''' Load frmFaceSignIn Form
    ''' </summary>
    ''' <param name="question"></param>
    ''' <remarks></remarks>
    Public Sub GuestQuestionFaceEnrollment(ByVal question As BasicData.BDQuestion)

        Try
            ' FaceSignInForm is replaced by a new instance on every call, and QuestionShown is set
            ' only when showing succeeds.
            FaceSignInForm = New frmFaceSignIn
            FPAuthenticationHandlers.SetActiveForm(FaceSignInForm)

            FaceSignInForm.Question = question
            FaceSignInForm.Show()
            FaceSignInForm.BringToFront()
            question.QuestionShown = True
        Catch ex As Exception
            Log.WriteLine(ex)

            ShowDefaultMainScreen()
            Exit Sub
        End Try

    End Sub

    Public Sub GuestQuestionRadioButtons(ByVal question As BasicData.BDQuestion)

        ' A new radio-button form each time, so no answer state carries over from an earlier
        ' instance.
        Dim oRadioButtons As New frmGuestQuestionRadioButton
        FPAuthenticationHandlers.SetActiveForm(oRadioButtons)

        Try
            oRadioButtons.Question = question
            oRadioButtons.Show()
            oRadioButtons.BringToFront()
            question.QuestionShown = True
        Catch ex As Exception
            Log.WriteLine(ex)

            ShowDefaultMainScreen()
            Exit Sub
        End Try
    End Sub

    Public Sub GuestQuestionDateTime(ByVal question As BasicData.BDQuestion, Optional ByVal vType As BasicData.SettingGroupTypes? = Nothing)

        Dim oDateTime As New frmGuestQuestionDateTime
        FPAuthenticationHandlers.SetActiveForm(CType(oDateTime, Form))

        Try
            oDateTime.Question = question
            ' An explicit group type, such as DemographicsWithTab for DOB, overrides the column's
            ' own value type.
            If vType IsNot Nothing Then
                oDateTime.SettingValueType = vType
            Else
                oDateTime.SettingValueType = question.CustomColumn.SettingValueType
            End If
            oDateTime.Show()

            ' After Show, a known DOB is written into the year, month and day boxes when the
            ' column name is exactly "DOB"; String.Compare is case-sensitive here and returns 0 on
            ' a match.
            If o.CurrentUser.GuestDOB <> Date.MinValue AndAlso String.Compare(question.CustomColumn.ColumnName, "DOB") = 0 Then
                oDateTime.dtpDateTime.txtYear.Text = o.CurrentUser.GuestDOB.Year.ToString
                oDateTime.dtpDateTime.txtMonth.Text = o.CurrentUser.GuestDOB.Month.ToString
                oDateTime.dtpDateTime.txtDay.Text = o.CurrentUser.GuestDOB.Day.ToString
            End If

            oDateTime.BringToFront()
            question.QuestionShown = True
        Catch ex As Exception
            Log.WriteLine(ex)

            ShowDefaultMainScreen()
            Exit Sub
        End Try
    End Sub

    Public Sub GuestQuestionNumeric(ByVal question As BasicData.BDQuestion)

        ' Any temperature form reference is dropped before a new numeric form is built. The
        ' column's value type is passed so the form gets Int or Decimal.
        If GuestQuestionTemperatureForm IsNot Nothing Then
            GuestQuestionTemperatureForm = Nothing
        End If

        Dim oNumeric As New frmGuestQuestionNumeric
        FPAuthenticationHandlers.SetActiveForm(oNumeric)

        Try
            oNumeric.Question = question
            oNumeric.SettingValueType = question.CustomColumn.SettingValueType
            oNumeric.Show()
            oNumeric.BringToFront()
            question.QuestionShown = True
        Catch ex As Exception
            Log.WriteLine(ex)

            ShowDefaultMainScreen()
            Exit Sub
        End Try
    End Sub

    Public Sub GuestQuestionOptionList(ByVal question As BasicData.BDQuestion)

        Dim oOptionList As New frmGuestQuestionOptionList
        FPAuthenticationHandlers.SetActiveForm(oOptionList)

        Try
            oOptionList.Question = question
            oOptionList.Show()
            oOptionList.BringToFront()
            question.QuestionShown = True
        Catch ex As Exception
            Log.WriteLine(ex)

            ShowDefaultMainScreen()
            Exit Sub
        End Try

    End Sub

    Public Sub GuestQuestionOptionButton(ByVal question As BasicData.BDQuestion)

        Dim oOptionButton As New frmGuestQuestionOptionButton
        FPAuthenticationHandlers.SetActiveForm(oOptionButton)

        Try
            oOptionButton.Question = question
            oOptionButton.Show()
            oOptionButton.BringToFront()
            question.QuestionShown = True
        Catch ex As Exception
            Log.WriteLine(ex)

            ShowDefaultMainScreen()
            Exit Sub
        End Try

    End Sub

    Public Sub GuestToSee(ByVal question As BasicData.BDQuestion)

        If GuestToSeeForm Is Nothing OrElse GuestToSeeForm.IsDisposed Then
            GuestToSeeForm = New frmGuestToSee
        End If
        FPAuthenticationHandlers.SetActiveForm(GuestToSeeForm)

        Try
            GuestToSeeForm.Question = question
            GuestToSeeForm.Show()
            GuestToSeeForm.Activate()
            GuestToSeeForm.BringToFront()
        Catch ex As Exception
            Log.WriteLine(ex)

            Try
                GuestToSeeForm = New frmGuestToSee
                GuestToSeeForm.Question = question
                GuestToSeeForm.Show()
                GuestToSeeForm.BringToFront()
                question.QuestionShown = True
            Catch ex1 As Exception
                Log.WriteLine(ex1)

                ShowDefaultMainScreen()
                Exit Sub
            End Try
        End Try
    End Sub

    Public Sub GuestToSeeButton(ByVal question As BasicData.BDQuestion)

        If GuestToSeeButtonForm Is Nothing OrElse GuestToSeeButtonForm.IsDisposed Then
            GuestToSeeButtonForm = New frmGuestToSeeButton
        End If
        FPAuthenticationHandlers.SetActiveForm(GuestToSeeButtonForm)

        Try
            GuestToSeeButtonForm.Question = question
            GuestToSeeButtonForm.Show()
            GuestToSeeButtonForm.Activate()
            GuestToSeeButtonForm.BringToFront()
            question.QuestionShown = True
        Catch ex As Exception
            Log.WriteLine(ex)

            Try
                GuestToSeeButtonForm = New frmGuestToSeeButton
                GuestToSeeButtonForm.Question = question
                GuestToSeeButtonForm.Show()
                GuestToSeeButtonForm.BringToFront()
            Catch ex1 As Exception
                Log.WriteLine(ex1)

                ShowDefaultMainScreen()
                Exit Sub
            End Try
        End Try
    End Sub

#End Region

    ''' <summary>
    ''' Opens the logged-in screen. For staff with both g_StaffAskQuestions and
    ''' g_StaffSkipStatusUpdate set, it instead works out and applies the status change without
    ''' showing the screen. A new frmLoggedIn is built on every call. The previous form closes after
    ''' a delay: 2000 ms on the staff path, 1000 ms otherwise, with the status board closed through
    ''' the one-shot timer.
    ''' </summary>
    Public Sub LoggedIn(Optional ByRef previousForm As frmBase = Nothing)
        Log.WriteLine("BEGIN LoggedIn")

        If LoggedInForm IsNot Nothing Then
            LoggedInForm = Nothing
        End If
        LoggedInForm = New frmLoggedIn
        FPAuthenticationHandlers.SetActiveForm(LoggedInForm)

        Try
            'if staff member AND staff don't ask questions, then setStatus right here.
            If Not o.CurrentUser.Guest AndAlso g_StaffAskQuestions AndAlso g_StaffSkipStatusUpdate Then

                ' Passing Timer to change status
                ' Timer is passed to the load contact status method to stop the running process and wait for the
                ' current operation to complete before going back to the main screen.
                '
                ' Kiosk Unable to Load Staff Profile Questions
                ' a null exception was being thrown and if a null exception occurs check to see if the contact status
                ' is null and then check what staff is being logged into the Visitor log. Assign the proper value to the status and 
                ' change the status for the staff.
                LoggedInForm.LoadContactStatus()

                ' -1 stays when no rule below picks a status, for example when there is no
                ' ContactStatus in the last case.
                Dim lngNewStatusSys As Long = -1

                If g_QuickSignInOut Then
                    ' Just now is where the quick sign in/out needs to happen (the form needs to show a message as if they signed in or out,
                    '  then automatically go back to the main screen).

                    If o.CurrentUser.PreviousStatusSys <> g_lngInStatusSys Then
                        ' Quick sign in/out toggles: a previous status other than the in status
                        ' signs the user in, and the in status signs them out.
                        lngNewStatusSys = g_lngInStatusSys
                    Else
                        lngNewStatusSys = g_lngOutStatusSys
                    End If
                ElseIf g_ScreeningPassStatusSysStaff > 0 Then
                    ' The staff screening pass status wins when it is set, and it is written to
                    ' the user before the checks below run.
                    lngNewStatusSys = g_ScreeningPassStatusSysStaff
                    ' SET THE STATUSSYS HERE!  If a change was made to the database, then when running the casestatement for this new
                    ' updated status below, things like "DoNotAllowStatusIfCheckedIn" and "SignInStatusSys" won't be set for the staffer.
                    o.CurrentUser.StatusSys = CInt(lngNewStatusSys)
                Else
                    ' It's supposed to set the "previous status" variable to your current status
                    If o.CurrentUser.ContactStatus IsNot Nothing Then
                        ' Otherwise the current status from the first ContactStatus row becomes
                        ' both the previous status and the new status, so the status value itself
                        ' stays the same.
                        o.CurrentUser.PreviousStatusSys = CInt(o.DataAccess.DBOLong(o.CurrentUser.ContactStatus.Rows(0).Item("StatusSys")))
                        lngNewStatusSys = o.CurrentUser.PreviousStatusSys
                    End If
                End If

                'more code needed to handle roving
                If g_QuickSignInOut Then
                    ' this gets called when a staff is logging in other people
                    LoggedInForm.UpdateStatus(lngNewStatusSys, "NULL", "NULL", "", 0, 0, False)
                ElseIf LoggedInForm.CanLoadStaffQuestions(CInt(lngNewStatusSys)) Then
                    ' things hadn't been updated enough at this point, so what if it's true?  log in other people here.

                    'if g_StaffShowLanguageSelect load the list of languages to select from, 
                    'otherwise proceed to loading the staff questions
                    If g_StaffShowLanguageSelect Then
                        LoggedInForm.ShowStaffLanguageSelect()
                    Else
                        LoggedInForm.LoadStaffQuestions() 'Next call LoadStaffQuestions in SetActiveLocalization()
                    End If
                Else
                    'here is where they normally land.
                    LoggedInForm.UpdateStatus(lngNewStatusSys, "NULL", "NULL", "", 0, 0, False)
                End If

                'need special close time on this one
                If previousForm IsNot Nothing AndAlso previousForm Is StatusBoardForm Then
                    ' Waits 2000 ms before closing the status board on this path.
                    closeStatusBoardTimer = New System.Threading.Timer(AddressOf CloseStatusBoardTask)
                    closeStatusBoardTimer.Change(2000, System.Threading.Timeout.Infinite)
                ElseIf previousForm IsNot Nothing Then
                    previousForm.CloseMyself(2000)
                End If

            Else

                LoggedInForm.Show()
                LoggedInForm.Activate()
                LoggedInForm.BringToFront()


                If previousForm IsNot Nothing Then

                    ' Add timer to give time to finish printing
                    '
                    If previousForm Is StatusBoardForm Then
                        closeStatusBoardTimer = New System.Threading.Timer(AddressOf CloseStatusBoardTask)
                        closeStatusBoardTimer.Change(1000, System.Threading.Timeout.Infinite)
                    Else
                        previousForm.CloseMyself(1000)
                    End If

                End If

            End If
        Catch ex As Exception
            Log.WriteLine(ex)

            Try
                ' Any failure drops the form reference and returns to the default main screen.
                LoggedInForm = Nothing
                ShowDefaultMainScreen()
            Catch ex1 As Exception
                Log.WriteLine(ex1)

                Exit Sub
            End Try
        End Try

        Log.WriteLine("END LoggedIn")
    End Sub

    ''' <summary>
    ''' Shows the notes screen, reusing the instance whenever the reference is set; a failed show
    ''' gets one retry with a new form.
    ''' </summary>
    Public Sub ReadNotes()
        If ReadNotesForm Is Nothing Then
            ReadNotesForm = New frmReadNotes
        End If
        FPAuthenticationHandlers.SetActiveForm(ReadNotesForm)

        Try
            ReadNotesForm.Show()
            ReadNotesForm.Activate()
            ReadNotesForm.BringToFront()
        Catch ex As Exception
            Log.WriteLine(ex)

            Try
                ReadNotesForm = New frmReadNotes
                ReadNotesForm.Show()
                ReadNotesForm.BringToFront()
            Catch ex1 As Exception
                Log.WriteLine(ex1)

                ShowDefaultMainScreen()
                Exit Sub
            End Try
        End Try
    End Sub

#Region "Status Board"

    ''' <summary>
    ''' Shows the status board, reusing the instance whenever the reference is set. On failure the
    ''' reference is dropped, so the next call builds a new one. ShowDefaultMainScreen(True) runs
    ''' only if that assignment itself throws.
    ''' </summary>
    Public Sub StatusBoard()
        Log.WriteLine("BEGIN LoadForm.StatusBoard")

        If StatusBoardForm Is Nothing Then
            StatusBoardForm = New frmStatusBoard
        End If

        FPAuthenticationHandlers.SetActiveForm(StatusBoardForm)

        Try
            StatusBoardForm.Show()
            StatusBoardForm.Activate()
            StatusBoardForm.BringToFront()
        Catch ex As Exception
            Log.WriteLine(ex)

            Try
                'close the form we can't show it.
                'shows up as a "running task" on the screen and if this's called again then another 1 or 2 would pop up.
                StatusBoardForm = Nothing

            Catch ex1 As Exception
                Log.WriteLine(ex1)
                Log.WriteLine("END LoadForm.StatusBoard")
                ShowDefaultMainScreen(True)
                Exit Sub
            End Try
        End Try
        Log.WriteLine("END LoadForm.StatusBoard")
    End Sub

    ''' <summary>
    ''' Replaces a disposed board, then calls Win32.ForceActivate with the window handle before
    ''' Show; reading Handle creates the handle when it does not exist yet.
    ''' </summary>
    Public Sub HTMLStatusBoard()
        Log.WriteLine("BEGIN LoadForm.HTMLStatusBoard")
        Try

            ' allow multiple versions of this (or other) screens.
            If HTMLStatusBoardForm Is Nothing OrElse HTMLStatusBoardForm.IsDisposed Then
                HTMLStatusBoardForm = New frmHTMLStatusBoard
            End If

            FPAuthenticationHandlers.SetActiveForm(HTMLStatusBoardForm)
            Win32.ForceActivate(HTMLStatusBoardForm.Handle)
            HTMLStatusBoardForm.Show()
            HTMLStatusBoardForm.Activate()
            HTMLStatusBoardForm.BringToFront()

        Catch ex As Exception
            Log.WriteLine(ex)
            Try
                'close the form we can't show it.
                'shows up as a "running task" on the screen and if this's called again then another 1 or 2 would pop up.
                HTMLStatusBoardForm = Nothing

            Catch ex1 As Exception
                Log.WriteLine(ex1)
                Log.WriteLine("END LoadForm.HTMLStatusBoard")

                ShowDefaultMainScreen(True)
                Exit Sub
            End Try
        End Try
        Log.WriteLine("END LoadForm.HTMLStatusBoard")
    End Sub

    ''' <summary>
    ''' Init(boardType) runs on every call, including on a reused instance, before Show.
    ''' </summary>
    Public Sub HTMLBoardDesigner(ByVal boardType As HTMLStatusBoardTypes)
        Log.WriteLine("BEGIN LoadForm.HTMLBoardDesigner")
        If HTMLBoardDesignerForm Is Nothing OrElse HTMLBoardDesignerForm.IsDisposed Then
            HTMLBoardDesignerForm = New frmHTMLBoardDesigner
        End If

        FPAuthenticationHandlers.SetActiveForm(HTMLBoardDesignerForm)
        Try
            HTMLBoardDesignerForm.Init(boardType)
            HTMLBoardDesignerForm.Show()
            HTMLBoardDesignerForm.Activate()
            HTMLBoardDesignerForm.BringToFront()

        Catch ex As Exception
            Log.WriteLine(ex)
            Try
                'close the form we can't show it.
                'shows up as a "running task" on the screen and if this's called again then another 1 or 2 would pop up.
                HTMLBoardDesignerForm = Nothing

            Catch ex1 As Exception
                Log.WriteLine(ex1)
                Log.WriteLine("END LoadForm.HTMLBoardDesigner")

                ShowDefaultMainScreen()
                Exit Sub
            End Try
        End Try
        Log.WriteLine("END LoadForm.HTMLBoardDesigner")
    End Sub

    ''' <summary>
    ''' requireComment is set on every call, on both reused and new instances.
    ''' </summary>
    Public Sub StatusDetail(ByVal requireComment As Boolean)
        If StatusDetailForm Is Nothing Then
            StatusDetailForm = New frmStatusDetail
        End If
        FPAuthenticationHandlers.SetActiveForm(StatusDetailForm)

        Try
            StatusDetailForm.requireComment = requireComment
            StatusDetailForm.Show()
            StatusDetailForm.Activate()
            StatusDetailForm.BringToFront()
        Catch ex As Exception
            Log.WriteLine(ex)

            Try
                StatusDetailForm = Nothing
                ShowDefaultMainScreen()
            Catch ex1 As Exception
                Log.WriteLine(ex1)

            End Try
        End Try
    End Sub

    ''' <summary>
    ''' Shows the status selection screen; on failure the reference is dropped and the kiosk returns
    ''' to the default main screen.
    ''' </summary>
    Public Sub StatusSelection()

        If StatusSelectionForm Is Nothing Then
            StatusSelectionForm = New frmStatusSelection
        End If
        FPAuthenticationHandlers.SetActiveForm(StatusSelectionForm)

        Try
            StatusSelectionForm.Show()
            StatusSelectionForm.Activate()
            StatusSelectionForm.BringToFront()
        Catch ex As Exception
            Log.WriteLine(ex)

            Try
                StatusSelectionForm = Nothing
                ShowDefaultMainScreen()
            Catch ex1 As Exception
                Log.WriteLine(ex1)

            End Try
        End Try
    End Sub

    ''' <summary>
    ''' Shows resource selection, replacing a disposed instance first; failures drop the reference
    ''' and return to the default main screen.
    ''' </summary>
    Public Sub ResourcesSelection()

        If ResourceSelectionForm Is Nothing OrElse ResourceSelectionForm.IsDisposed Then
            ResourceSelectionForm = New frmResourceSelection
        End If
        FPAuthenticationHandlers.SetActiveForm(ResourceSelectionForm)

        Try
            ResourceSelectionForm.Show()
            ResourceSelectionForm.Activate()
            ResourceSelectionForm.BringToFront()
        Catch ex As Exception
            Log.WriteLine(ex)

            Try
                ResourceSelectionForm = Nothing
                ShowDefaultMainScreen()
            Catch ex1 As Exception
                Log.WriteLine(ex1)

            End Try
        End Try
    End Sub

    ''' <summary>
    ''' Loads the Meeting room display in full screen mode or 
    ''' windowed mode depends upon the value of g_ShowMainScreenWindowed
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub MeetingRoomDisplay(Optional ByRef previousForm As frmBase = Nothing)
        ' A room is required. With no positive g_MeetingRoomDisplayResourceSys, the message box is
        ' shown and the exception is also thrown, so callers must handle it.
        If (g_MeetingRoomDisplayResourceSys <= 0) Then
            Dim ex As Exception = New Exception("Invalid room, please select a room in the Admin screen first.")
            AdvMessageBox.Show(ex)
            Throw ex
        End If

        Try
            ' Any exception from IsAddonLicensed is shown, then rethrown with Throw, which keeps
            ' the original stack trace.
            IsAddonLicensed(EBApplicationAddons.MeetingRoomDisplay)
        Catch ex As Exception
            AdvMessageBox.Show(ex)

            Throw
        End Try

        If MeetingRoomDisplayForm Is Nothing OrElse MeetingRoomDisplayForm.IsDisposed Then
            MeetingRoomDisplayForm = New frmMeetingRoomDisplay
        End If
        FPAuthenticationHandlers.SetActiveForm(MeetingRoomDisplayForm)

        Try
            MeetingRoomDisplayForm.Show()
            MeetingRoomDisplayForm.Activate()
            MeetingRoomDisplayForm.BringToFront()
            If previousForm IsNot Nothing Then previousForm.CloseMyself()
        Catch ex As Exception
            Log.WriteLine(ex)

            Try
                MeetingRoomDisplayForm = Nothing
                ShowDefaultMainScreen(False, True)
            Catch ex1 As Exception
                Log.WriteLine(ex1)

            End Try
        End Try
    End Sub

    ''' <summary>
    ''' resource and ev are applied only when a new form is created; a live reused form keeps its
    ''' earlier selection.
    ''' </summary>
    Public Sub AddEditEvent(ByVal resource As BasicData.BDResourceStatus, Optional ByVal ev As BasicData.BDEvents = Nothing, Optional ByRef previousForm As frmBase = Nothing)
        If AddEditEventForm Is Nothing OrElse AddEditEventForm.IsDisposed Then
            AddEditEventForm = New frmAddEditEvent
            AddEditEventForm.SelectedResource = resource
            AddEditEventForm.SelectedEvent = ev
        End If
        FPAuthenticationHandlers.SetActiveForm(AddEditEventForm)

        Try
            AddEditEventForm.Show()
            AddEditEventForm.Activate()
            AddEditEventForm.BringToFront()
            ' After the editor is up, the meeting room display and event details forms are
            ' disposed and cleared. The one passed as previousForm is closed through CloseMyself
            ' instead, so it is not handled both ways.
            If previousForm IsNot Nothing Then
                previousForm.CloseMyself()
                If MeetingRoomDisplayForm IsNot Nothing AndAlso Not MeetingRoomDisplayForm.IsDisposed AndAlso previousForm IsNot MeetingRoomDisplayForm Then
                    MeetingRoomDisplayForm.Dispose()
                    MeetingRoomDisplayForm = Nothing
                End If

                If EventDetailsForm IsNot Nothing AndAlso Not EventDetailsForm.IsDisposed AndAlso previousForm IsNot EventDetailsForm Then
                    EventDetailsForm.Dispose()
                    EventDetailsForm = Nothing
                End If
            Else
                If MeetingRoomDisplayForm IsNot Nothing AndAlso Not MeetingRoomDisplayForm.IsDisposed Then
                    MeetingRoomDisplayForm.Dispose()
                    MeetingRoomDisplayForm = Nothing
                End If

                If EventDetailsForm IsNot Nothing AndAlso Not EventDetailsForm.IsDisposed Then
                    EventDetailsForm.Dispose()
                    EventDetailsForm = Nothing
                End If
            End If
        Catch ex As Exception
            Log.WriteLine(ex)

            Try
                AddEditEventForm = Nothing
                ShowDefaultMainScreen()
            Catch ex1 As Exception
                Log.WriteLine(ex1)

            End Try
        End Try
    End Sub

    ''' <summary>
    ''' A Nothing event opens nothing. As in AddEditEvent, the resource and event reach only a newly
    ''' created form.
    ''' </summary>
    Public Sub EventDetails(ByVal resource As BasicData.BDResourceStatus, ByVal ev As BasicData.BDEvents, Optional ByRef previousFrom As frmBase = Nothing)
        If ev Is Nothing Then
            Exit Sub
        End If

        If EventDetailsForm Is Nothing OrElse EventDetailsForm.IsDisposed Then
            EventDetailsForm = New frmEventDetails
            EventDetailsForm.SelectedResource = resource
            EventDetailsForm.SelectedEvent = ev
        End If
        FPAuthenticationHandlers.SetActiveForm(EventDetailsForm)

        Try
            EventDetailsForm.Show()
            EventDetailsForm.Activate()
            EventDetailsForm.BringToFront()
            If previousFrom IsNot Nothing Then previousFrom.CloseMyself()
        Catch ex As Exception
            Log.WriteLine(ex)

            Try
                EventDetailsForm = Nothing
                ShowDefaultMainScreen()
            Catch ex1 As Exception
                Log.WriteLine(ex1)

            End Try
        End Try
    End Sub

#End Region

    ''' <summary>
    ''' Keeps the background form behind everything, then raises frmCurrent above it if one is
    ''' given. Errors are only logged.
    ''' </summary>
    Public Sub MainBackground(Optional ByVal frmCurrent As Form = Nothing)
        If MainBackgroundForm Is Nothing Then
            MainBackgroundForm = New frmMainBackground
        End If

        Try
            MainBackgroundForm.Show()
            MainBackgroundForm.SendToBack()
            If frmCurrent IsNot Nothing Then frmCurrent.BringToFront()
        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub

    ''' <summary>
    ''' dontLoadStartupForm is stored only when the main screen is first created; an existing one
    ''' just refreshes its background.
    ''' </summary>
    Public Sub MainScreen(Optional ByVal dontLoadStartupForm As Boolean = False, Optional ByRef previousForm As frmBase = Nothing)
        If MainScreenForm Is Nothing Then
            MainScreenForm = New frmMainScreen
            MainScreenForm.dontLoadStartupForm = dontLoadStartupForm
        Else
            MainScreenForm.RefreshBackground()
        End If
        FPAuthenticationHandlers.SetActiveForm(MainScreenForm)

        Try
            If g_ShowMainScreenWindowed AndAlso Not MainScreenForm.WindowState = FormWindowState.Normal Then MainScreenForm.WindowState = FormWindowState.Normal

            MainScreenForm.Visible = dontLoadStartupForm
            MainScreenForm.Show()
            MainScreenForm.Activate()
            MainScreenForm.Visible = True
            MainScreenForm.BringToFront()

            If previousForm IsNot Nothing Then

                previousForm.CloseMyself()
            End If

        Catch ex As Exception
            Log.WriteLine(ex)

            Try
                MainScreenForm = New frmMainScreen
                MainScreenForm.Show()
                MainScreenForm.BringToFront()
            Catch ex1 As Exception
                Log.WriteLine(ex1)

            End Try
        End Try
    End Sub

    Public Sub ReviewTimeRecords()

        If ReviewTimeRecordsForm Is Nothing Then
            ReviewTimeRecordsForm = New frmReviewTimeRecords
        End If

        FPAuthenticationHandlers.SetActiveForm(ReviewTimeRecordsForm)

        Try
            ReviewTimeRecordsForm.Show()
            ReviewTimeRecordsForm.Activate()
            ReviewTimeRecordsForm.BringToFront()
        Catch ex As Exception
            Log.WriteLine(ex)

            ShowDefaultMainScreen()
        End Try
    End Sub

    ''' <summary>
    ''' The dates are applied only when the form is created. CDate throws for values that are not
    ''' dates, and it runs before the Try.
    ''' </summary>
    Public Sub StatusHistoryReview(ByVal startDate As Object, ByVal endDate As Object)

        If StatusHistoryReviewForm Is Nothing Then
            StatusHistoryReviewForm = New frmStatusHistoryReview(CDate(startDate), CDate(endDate))
        End If

        FPAuthenticationHandlers.SetActiveForm(StatusHistoryReviewForm)

        Try
            StatusHistoryReviewForm.Show()
            StatusHistoryReviewForm.Activate()
            StatusHistoryReviewForm.BringToFront()
        Catch ex As Exception
            Log.WriteLine(ex)

            ShowDefaultMainScreen()
        End Try
    End Sub

    ''' <summary>
    ''' Only creates the form if needed and sets its message; nothing here shows it.
    ''' </summary>
    Public Sub ConfirmationMessage(ByVal Message As String)

        If ConfirmationMessageForm Is Nothing Then
            ConfirmationMessageForm = New frmConfirmationMessage
        End If

        ConfirmationMessageForm.Message = Message
    End Sub

    Public Sub GuestPictureWebcam(ByVal question As BasicData.BDQuestion)

        Try
            ' Any earlier webcam form is closed before a new one opens, so only one is open at a
            ' time. Failures are logged and passed on to the caller.
            If GuestPictureWebcamForm IsNot Nothing Then
                GuestPictureWebcamForm.Close()
                GuestPictureWebcamForm = Nothing
            End If

            GuestPictureWebcamForm = New frmGuestPictureWebcam

            GuestPictureWebcamForm.Question = question
            GuestPictureWebcamForm.Show()
        Catch ex As Exception
            Log.WriteLine(ex)
            ' Unlike the other question loaders, this rethrows the error, so the Catch blocks in
            ' GuestNextButton and GuestBackButton run and move past the webcam question.
            Throw
        End Try
    End Sub

    'Load GuestDocumentViewer Form
    Public Sub GuestDocumentViewer(ByVal question As BasicData.BDQuestion)

        ' A new viewer each time, not kept in any field. Failures are caught here, so the callers'
        ' Catch blocks that move to another question do not run, and the kiosk goes to the default
        ' main screen instead.
        Try
            Dim _GuestDocumentViewerForm As New frmGuestQuestionDocumentViewer
            _GuestDocumentViewerForm.Question = question
            _GuestDocumentViewerForm.Show()
            _GuestDocumentViewerForm.BringToFront()
        Catch ex As Exception
            Log.WriteLine(ex)

            ShowDefaultMainScreen()
            Exit Sub
        End Try

    End Sub

    'Load GuestWebPage Form
    Public Sub GuestWebPage(ByVal question As BasicData.BDQuestion)

        ' A new web page form each time. Its errors stop here and lead to the default main screen,
        ' not to the callers' skip handling.
        Try
            Dim _webPageForm As New frmGuestQuestionWebPage
            _webPageForm.Question = question
            _webPageForm.Show()
            _webPageForm.BringToFront()
        Catch ex As Exception
            Log.WriteLine(ex)

            ShowDefaultMainScreen()
            Exit Sub
        End Try

    End Sub
    'Load GuestQuestionVideo Form
    Public Sub GuestVideo(ByVal question As BasicData.BDQuestion)

        ' A new video form each time. Errors are handled the same way as in GuestWebPage.
        Try
            Dim _videoForm As New frmGuestQuestionVideo
            _videoForm.Question = question
            _videoForm.Show()
            _videoForm.BringToFront()
        Catch ex As Exception
            Log.WriteLine(ex)

            ShowDefaultMainScreen()
            Exit Sub
        End Try

    End Sub

    ''' <summary>
    ''' ShowDialog blocks until the summary form is closed; errors are only logged.
    ''' </summary>
    Public Sub GuestSummary()

        Try
            Dim _GuestSummaryForm As New frmGuestSummary
            _GuestSummaryForm.ShowDialog()
        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Timer callback. It runs on a thread-pool thread and does nothing when StatusBoardForm is
    ''' Nothing; the state argument is unused.
    ''' </summary>
    Private Overloads Sub CloseStatusBoardTask(ByVal StateObj As Object)

        If StatusBoardForm IsNot Nothing Then
            StatusBoardForm.CloseStatusBoard(False)
        End If

    End Sub

    ''' <summary>
    ''' Replaces the background webcam form. The old one is shut with closeFormAndCamera, or with a
    ''' plain Close if that throws. The new one is shown and then hidden at once, so it is created
    ''' and loaded without being visible.
    ''' </summary>
    Public Sub WebcamInBackground()

        Try

            If WebcamInBackgroundForm IsNot Nothing Then
                Try
                    WebcamInBackgroundForm.closeFormAndCamera()
                Catch ex As Exception
                    WebcamInBackgroundForm.Close()
                End Try

                WebcamInBackgroundForm = Nothing
            End If

            WebcamInBackgroundForm = New frmWebcamInBackground

            WebcamInBackgroundForm.Show()
            WebcamInBackgroundForm.Visible = False
        Catch ex As Exception
            Log.WriteLine(ex)

            Try

                WebcamInBackgroundForm = New frmWebcamInBackground
                WebcamInBackgroundForm.Show()
                WebcamInBackgroundForm.Visible = False

            Catch ex1 As Exception

                Log.WriteLine(ex1)

                Exit Sub
            End Try
        End Try

    End Sub

    ''' <summary>
    ''' Returns the organization's profile flagged as default, else the first profile, else 0;
    ''' without an organization it returns 0. Example: profiles 7, 9 (default) and 12 give 9, while
    ''' 7 and 12 with no default give 7.
    ''' </summary>
    Private Function GetDefaultHereToSeeProfile() As Integer

        If g_OrganizationSys <= 0 Then Return 0

        Dim profiles As List(Of BDGuestHereToSeeProfile) = DataSetEx.ToList(Of BDGuestHereToSeeProfile)(daBoard.GetGuestHereToSeeProfiles(CInt(g_OrganizationSys)))
        Dim profile As BDGuestHereToSeeProfile = (From x As BDGuestHereToSeeProfile In profiles
                                                    Where x.DefaultProfile = True).FirstOrDefault

        If profile IsNot Nothing Then
            Return profile.GuestHereToSeeProfileSys
        ElseIf profiles.Count > 0 Then
            Return profiles(0).GuestHereToSeeProfileSys
        Else
            Return 0
        End If

    End Function

    ''' <summary>
    ''' Returns True to skip and False to ask. Example: an answer given at 10:00 with HoursToSkip 2
    ''' and DaysToSkip 0 is skipped until 12:00 and asked after that. HoursToSkip 1 with DaysToSkip
    ''' 1 expires 25 hours after the answer. With both at 0 the question is always skipped, except
    ''' in the first pre-registration case.
    ''' </summary>
    Public Function SkipQuestionUntil(ByVal LastAnswered As DateTime, ByVal HoursToSkip As Integer, ByVal DaysToSkip As Integer, ByVal ShowToFirstPreReg As Boolean, ByVal IsPreReg As Boolean) As Boolean
        'ShowToFirstPreReg = independent of the result of date calc
        'Logic: 
        'set true in case of first pre reg only and you know the date = min date
        'If the timer as expired, ignore first pre reg
        'pre registrants always get serial questions asked
        'set to false in all other cases
        If ShowToFirstPreReg AndAlso IsPreReg AndAlso (LastAnswered = Date.MinValue) Then
            Return False
        End If

        ' 
        'handle days, hours and days and hours
        ' * if you want daily do it skip hours
        ' * if you want monthly or 90 days do it skip daily
        ' * if you want hourly and daily use both values
        '
        If HoursToSkip > 0 OrElse DaysToSkip > 0 Then
            'see if now is > then Days + hours thus expires
            If LastAnswered.AddHours(HoursToSkip).AddDays(DaysToSkip) < Date.Now Then
                'This skip is passed its expire time, so dont skip, ask the question
                Return False
            End If
        End If

        'else set to skip
        Return True
    End Function

#Region "supporting methods"

    ''' <summary>
    ''' Schema of g_GuestQuestionAnswers. LoadStaffLoginQuestions and the navigation methods read
    ''' these columns by name, so renaming a column here breaks those lookups.
    ''' </summary>
    Private Function CreateAnswersDataTable() As DataTable

        Dim retVal As New DataTable
        retVal.Columns.Add("QuestionAnswerSys", GetType(Integer))
        retVal.Columns.Add("QuestionSys", GetType(Integer))
        retVal.Columns.Add("GuestLogSys", GetType(Integer))
        retVal.Columns.Add("CustomColumnOptionSys", GetType(Integer))
        retVal.Columns.Add("QuestionText", GetType(String))
        retVal.Columns.Add("Answer", GetType(String))
        retVal.Columns.Add("CustomColumnValueToDBType", GetType(String))
        retVal.Columns.Add("IsSystem", GetType(Boolean))
        retVal.Columns.Add("DisplayQuestion", GetType(Boolean))
        retVal.Columns.Add("CustomColumnSys", GetType(Integer))
        retVal.Columns.Add("MappedColumnName", GetType(String))
        ' DBNull here means no earlier confirmation. LoadStaffLoginQuestions writes
        ' DateTime.MinValue when the last visit had an answer without a time.
        retVal.Columns.Add("DateTimeVisitorConfirmed", GetType(DateTime))

        Return retVal

    End Function

#End Region

#End Region
#Region "2015.2 Enhancements - Guest Registration Login Enhancements"
    ''' <summary>
    ''' Shows the guest login screen, creating it when the reference is Nothing and, inside the Try,
    ''' also when it is disposed. previousForm is closed only after the screen is up; the retry path
    ''' leaves it open.
    ''' </summary>
    Public Sub GuestLogin(Optional ByRef previousForm As frmBase = Nothing)

        If GuestLoginForm Is Nothing Then
            GuestLoginForm = New frmGuestLogin

        End If

        FPAuthenticationHandlers.SetActiveForm(GuestLoginForm)

        Try
            'Added exception handling if a form isn't closed properly and MainScreen is reloaded manually
            If GuestLoginForm Is Nothing OrElse GuestLoginForm.IsDisposed Then
                GuestLoginForm = New frmGuestLogin
            End If

            GuestLoginForm.Show()
            GuestLoginForm.Activate()
            GuestLoginForm.BringToFront()

            If previousForm IsNot Nothing Then previousForm.CloseMyself()
        Catch ex As Exception
            Log.WriteLine(ex)

            Try
                GuestLoginForm = New frmGuestLogin
                GuestLoginForm.Show()
                GuestLoginForm.BringToFront()
            Catch ex1 As Exception
                Log.WriteLine(ex1)

                ShowDefaultMainScreen()
                Exit Sub
            End Try
        End Try
    End Sub
#End Region

End Class
