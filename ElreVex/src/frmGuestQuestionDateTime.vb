Imports System.Globalization
Imports System.Net
Imports HelperLibrary
Imports DAEIOBoard
Imports HelperLibrary.DataSetEx
Imports Newtonsoft.Json
Imports Newtonsoft.Json.Linq

Public Class frmGuestQuestionDateTime

    ''' <summary>
    ''' Commits whatever is typed in the picker and saves it before leaving, with none of the checks
    ''' that cmdNext_Click applies, so an incomplete or out-of-range entry is still written to the
    ''' answer row when going back.
    ''' </summary>
    Private Sub cmdBack_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdBack.Click
        Try
            dtpDateTime.CommitChanges()
            SaveAnswer()
            Main.o.LoadForm.GuestBackButton(False, Me)
        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Validates the entry, runs the optional watchlist check and visitor lookup for date-of-birth
    ''' questions, then saves and moves on. Each failed check sets lblError and exits without
    ''' saving, so the guest stays on this question.
    ''' </summary>
    Private Sub cmdNext_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdNext.Click
        Try
            dtpDateTime.CommitChanges()
            ' The unparseable-part check must come first: the range and required checks below read
            ' dtpDateTime.Value, which is only meaningful once every part parses.
            If (Not dtpDateTime.IsValueValid) Then
                'Value is not a valid date
                ApplySettings(LabelMessages.InvalidValue, lblError, True)
                dtpDateTime.FocusFirstInvalidDateTimePart()
                ' The timer is started only when it is idle, so pressing Next again while the
                ' error is showing does not push back the moment the error colours clear.
                If (Not timerError.Enabled) Then
                    timerError.Start()
                    dtpDateTime.ValidateDateTimePartFormat()
                End If
                Exit Sub
            End If

            ' This is a lifted Nullable comparison, so an empty picker never trips it. For
            ' example, 12/31/1752 is rejected here, while 1/1/1753 at midnight passes.
            If (dtpDateTime.Value IsNot Nothing AndAlso dtpDateTime.Value < New DateTime(1753, 1, 1)) Then
                ApplySettings(LabelMessages.DateMustBeAfter1753, lblError, True)
                If (Not timerError.Enabled) Then
                    timerError.Start()
                    dtpDateTime.ValidateDateTimePartFormat()
                End If
                Exit Sub
            End If

            ' Two DOB tests are used in this method: this one compares the MappedColumnName
            ' string, while the watchlist block below checks the CustomColumn enum. A question can
            ' satisfy one test and not the other.
            If MappedColumnName = "DOB" Then
                If QuestionRequired AndAlso dtpDateTime.Value Is Nothing Then
                    ApplySettings(LabelMessages.EnterAnswerBeforeContinuing, lblError, True)
                    If (Not timerError.Enabled) Then
                        timerError.Start()
                        dtpDateTime.ValidateDateTimePartFormat()
                    End If
                    Exit Sub
                End If
                ' Date.Today has a midnight time part, so any time later than midnight today
                ' counts as a future date and is rejected.
                If dtpDateTime.Value IsNot Nothing AndAlso dtpDateTime.Value > Date.Today Then
                    ApplySettings(LabelMessages.DOBMustBeTodayOrBefore, lblError, True)
                    If (Not timerError.Enabled) Then
                        timerError.Start()
                        dtpDateTime.ValidateDateTimePartFormat()
                    End If
                    Exit Sub
                End If
            ElseIf dtpDateTime.Value Is Nothing AndAlso QuestionRequired Then
                ' This is the required-answer rule for every question whose MappedColumnName is
                ' not "DOB"; an empty optional answer falls through and is saved as empty.
                ApplySettings(LabelMessages.EnterAnswerBeforeContinuing, lblError, True)
                If (Not timerError.Enabled) Then
                    timerError.Start()
                    dtpDateTime.ValidateDateTimePartFormat()
                End If
                Exit Sub
            End If

            If (Question.CustomColumn.MappedColumn = CustomColumnMappedColumn.DOB) Then
                If (dtpDateTime.Value IsNot Nothing) Then
                    ' The watchlist call is made only when this setting is on and a date was
                    ' entered. The status message is shown in lblError before the blocking web
                    ' call.
                    If g_EnableThirdPartyWatchlistCheck Then
                        ApplySettings(LabelMessages.PleaseWaitWhileSigningIn, lblError, True)
                        Log.WriteLine("Sending to sytaria background Check")
                        Dim url As String = g_strEIOBoardServer & "API/BGCheck/bg-check"
                        Dim response As String = ""
                        Using wc = New WebClient()

                            Try
                                wc.Headers.Add("x-hook-secret", "YOUR_HOOK_SECRET")
                                wc.Headers(HttpRequestHeader.ContentType) = "application/json"
                                ' The request body is built from the current user's names, the
                                ' entered DOB, the organisation and, when one can be resolved, the
                                ' admin user's id.
                                Dim caseMod = New Subject()
                                caseMod.lastName = Main.o.CurrentUser.LastName
                                caseMod.firstName = Main.o.CurrentUser.FirstName
                                ' The fallback splits on single spaces and takes only the first
                                ' two pieces. "Ann Lee Smith" gives firstName "Ann" and lastName
                                ' "Lee", and "Ann" alone leaves lastName empty.
                                If caseMod.lastName = "" AndAlso caseMod.firstName = "" Then
                                    Dim name = Main.o.CurrentUser.GuestName.Split(" "c)
                                    If name.Length > 0 Then
                                        caseMod.firstName = name(0).Trim()
                                    End If
                                    If name.Length > 1 Then
                                        caseMod.lastName = name(1).Trim()
                                    End If
                                End If
                                ' The DOB is sent as the Nullable's ToString text, so its format
                                ' follows the current culture.
                                caseMod.dob = dtpDateTime.Value.ToString()
                                caseMod.organizationSys = g_OrganizationSys
                                ' The admin login is looked up at most once and cached in
                                ' g_adminUser. If the credentials are blank or the login returns
                                ' no rows, userSys is simply left unset.
                                If g_adminUser Is Nothing AndAlso Not String.IsNullOrWhiteSpace(g_UserName) AndAlso Not String.IsNullOrWhiteSpace(g_Password) Then
                                    g_adminUser = daBoard.LoginCheck(g_UserName, g_Password, 0).ToList(Of BasicData.BDLoginCheck)().FirstOrDefault()
                                End If
                                If g_adminUser IsNot Nothing Then
                                    caseMod.userSys = g_adminUser.UserSys
                                End If

                                Dim json As String = JsonConvert.SerializeObject(caseMod)
                                response = wc.UploadString(url, "POST", json)
                                Log.WriteLine(String.Format("Response from BG Check: {0}", response))
                                ' Any non-blank reply that lacks the exact text "Result":"Passed"
                                ' counts as a hit. A blank reply falls through and lets sign-in
                                ' continue.
                                If Not String.IsNullOrWhiteSpace(response) AndAlso Not response.Contains("""Result"":""Passed""") Then
                                    ' An empty GuestName marks a staff sign-in and a filled one
                                    ' marks a guest. Each status is applied only when its
                                    ' configured value is above zero.
                                    If String.IsNullOrWhiteSpace(Main.o.CurrentUser.GuestName) AndAlso g_ScreeningFailStatusSysStaff > 0 Then
                                        Main.o.CurrentUser.StatusSys = g_ScreeningFailStatusSysStaff
                                    ElseIf Not String.IsNullOrWhiteSpace(Main.o.CurrentUser.GuestName) AndAlso g_ScreeningFailStatusSysGuest > 0 Then
                                        Main.o.CurrentUser.StatusSys = g_ScreeningFailStatusSysGuest
                                    End If

                                    ' Alert admins
                                    Dim b = New System.Text.StringBuilder()
                                    ' The alert text is built only when the connection is up and
                                    ' an alert address is set. Otherwise b stays empty, and an
                                    ' empty string is still passed to GuestCancelSignIn.
                                    If g_ConnectionInteruption = False AndAlso Not String.IsNullOrWhiteSpace(g_ScreeningAlertEmail) Then
                                        If String.IsNullOrWhiteSpace(Main.o.CurrentUser.GuestName) Then
                                            b.AppendLine("A staff member, " & Main.o.CurrentUser.FullName & " with DOB " & dtpDateTime.Value.Value.ToShortDateString() & ", was found to be on a government watchlist.")
                                            b.AppendLine("<b>Kiosk</b>: <i>" & System.Environment.MachineName & "</i>")
                                            b.AppendLine("<b>Question</b>: <i>" & lblQuestionText.Text & "</i>")
                                        Else
                                            If g_GuestUserTypeOption = UserTypes.Guest Then
                                                b.AppendLine("A visitor, " & Main.o.CurrentUser.GuestName & " with DOB " & dtpDateTime.Value.Value.ToShortDateString() & ", was found to be on a government watchlist.")
                                                b.AppendLine("<b>Kiosk</b>: <i>" & System.Environment.MachineName & "</i>")
                                            ElseIf g_GuestUserTypeOption = UserTypes.Patient Then
                                                b.AppendLine("A patient, " & Main.o.CurrentUser.GuestName & " with DOB " & dtpDateTime.Value.Value.ToShortDateString() & ", was found to be on a government watchlist.")
                                                b.AppendLine("<b>Kiosk</b>: <i>" & System.Environment.MachineName & "</i>")
                                            End If

                                        End If
                                        ' A blank line separates the header lines from the record
                                        ' details that follow.
                                        b.AppendLine("")
                                        Try
                                            Dim bg As JObject = JObject.Parse(response)

                                            ' The reply's JsonResponse field is itself a JSON
                                            ' string, so it is parsed a second time to reach its
                                            ' records array.
                                            Dim records As JArray = JArray.Parse(JObject.Parse(CStr(bg("JsonResponse")))("records").ToString())

                                            ' One block of lines is written per record; a field
                                            ' missing from a record prints as empty.
                                            For Each record As JToken In records.Children()
                                                b.AppendLine($"Watchlist Type: {TranslateSirenType(record("category").ToString())}")
                                                b.AppendLine($"Full name: {record("firstName")} {record("middleName")} {record("lastName")}")
                                                b.AppendLine($"Image Link: {record("imageUrl")}")
                                                b.AppendLine($"Height: {record("height")}")
                                                b.AppendLine($"Weight: {record("weight")}")
                                                b.AppendLine($"Race: {record("race")}")
                                                b.AppendLine($"Gender: {record("gender")}")
                                                b.AppendLine("")
                                            Next
                                        Catch ex As JsonReaderException
                                            ' Only JSON parse errors are caught here. Any other
                                            ' failure, such as a missing JsonResponse field, goes
                                            ' to the outer catch, which logs it and lets sign-in
                                            ' continue.
                                            Log.WriteLine("Error parsing json response, probably because the watchlist connection failed")
                                        End Try
                                    End If
                                    ' The answer is saved before cancelling, so the entered DOB is
                                    ' kept with the record of the cancelled sign-in.
                                    SaveAnswer()
                                    AddQuestionToAnsweringQuestionsList(-2)
                                    Main.o.LoadForm.GuestCancelSignIn(Me, Main.o.CurrentUser.Guest, b.ToString())
                                    ' Return exits from inside the Using block, so wc is still
                                    ' disposed. It also skips the visitor lookup and the normal
                                    ' Next navigation.
                                    Return
                                End If
                            Catch exW As WebException
                                ' For an HTTP error status, the response body is read from the
                                ' exception and logged. Execution then leaves the Using block and
                                ' the sign-in goes on as if the check had passed.
                                Log.WriteLine("Web Error calling BGCheck endpoint " & url)
                                If exW.Response IsNot Nothing Then
                                    Using reader As New IO.StreamReader(exW.Response.GetResponseStream())
                                        response = reader.ReadToEnd()
                                    End Using
                                End If
                                Log.WriteLine("Result: " & response)
                            Catch ex As Exception
                                ' Any other error is also only logged, and sign-in continues to
                                ' the visitor lookup below.
                                Log.WriteLine("Error calling BGCheck endpoint " & url)
                                Log.WriteLine(ex)
                            End Try
                        End Using
                    End If
                    ' GuestDOB is set here, ahead of SaveAnswer, because the visitor lookup below
                    ' and any handler it calls run before the answer is saved.
                    Main.o.CurrentUser.GuestDOB = dtpDateTime.Value.Value

                    ' The lookup runs only when visitors are identified by name plus DOB and
                    ' visitor names are not anonymous.
                    If (g_GuestUniqueVisitorFilter = UniqueVisitorFilters.NameAndDOB AndAlso Not g_AnonymousVisitorName) Then
                        ' check for logged in visitor and set info if matches
                        Dim NameAndDOB As DataSet = Nothing
                        ' Patients are searched with the named parameters shown (UserTypeSys 3,
                        ' BestMatch 1); all other guests use eb_SearchGuests with the name and
                        ' organisation passed by position.
                        If g_GuestUserTypeOption = UserTypes.Patient Then
                            g_strSQL = "EXEC eb_SearchUsers "
                            g_strSQL &= "   @OrganizationSys = " & Main.o.DataAccess.DBInNum(g_OrganizationSys, False)
                            g_strSQL &= "  ,@UserTypeSys = " & Main.o.DataAccess.DBInNum(3, False)
                            g_strSQL &= "  ,@BestMatch = " & Main.o.DataAccess.DBInNum(1, False)
                            g_strSQL &= "  ,@ContactName = " & Main.o.DataAccess.DBIn(Main.o.CurrentUser.GuestName, False, True, True, False)
                            g_strSQL &= "  ,@DOB = " & Main.o.DataAccess.DBInDate(dtpDateTime.Value.Value)
                        Else
                            g_strSQL = "EXEC eb_SearchGuests "
                            g_strSQL &= Main.o.DataAccess.DBIn(Main.o.CurrentUser.GuestName, False, True, True, False) & ", "
                            g_strSQL &= Main.o.DataAccess.DBInNum(g_OrganizationSys, False) & ", "
                            g_strSQL &= "@GuestDOB = " & Main.o.DataAccess.DBInDate(dtpDateTime.Value.Value)
                            g_strSQL &= "  ,@PreRegisteredFilter = 2"
                            g_strSQL &= "  ,@ShowFilter = 4"
                        End If
                        ' When the query raised an exception, the message is shown to the user but
                        ' the method carries on and reads the result.
                        NameAndDOB = Main.o.DataAccess.LoadSQLFromWeb(g_strSQL)
                        If Main.o.DataAccess.exFromLoadSQL IsNot Nothing Then 'exception
                            AdvMessageBox.Show(Main.o.DataAccess.exFromLoadSQL)
                        End If

                        ' Only the first row is considered, and it is applied only if its first
                        ' and last names, joined by GetFullName, equal GuestName exactly.
                        If NameAndDOB.Tables.Count > 0 AndAlso NameAndDOB.Tables(0).Rows.Count > 0 AndAlso Main.o.CurrentUser.GuestName = GetFullName(Main.o.DataAccess.DBOStr(NameAndDOB.Tables(0).Rows(0)("FirstName")), Main.o.DataAccess.DBOStr(NameAndDOB.Tables(0).Rows(0)("LastName"))) Then
                            frmGuestSignIn.OnSelectingLoggedInVisitor(NameAndDOB.Tables(0).Rows(0))
                        End If

                    End If
                End If
            End If

            ' The error label is cleared before saving and moving on, so no message from an
            ' earlier failed attempt is left on screen.
            lblError.Text = String.Empty

            SaveAnswer()
            Main.o.LoadForm.GuestNextButton(Me)
        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub
    ''' <summary>
    ''' Matches the category case-insensitively and returns a title-cased label; for example "WANTED
    ''' PERSON" becomes "Wanted Person". An unknown category such as "other" is returned unchanged.
    ''' </summary>
    Private Function TranslateSirenType(siren As String) As String

        Select Case siren.ToLowerInvariant()
            Case "arrest record"
                Return "Arrest Record"
            Case "wanted person"
                Return "Wanted Person"
            Case "criminal history"
                Return "Criminal History"
            Case "sex offender"
                Return "Sex Offender"
            Case "terrorism watchlist"
                Return "Terrorism Watchlist"
            Case "sanctioned banned"
                Return "Sanctioned Banned"
            Case Else
                Return siren
        End Select
    End Function
    ''' <summary>
    ''' The button captions are applied again each time the form is activated, not only when it
    ''' loads.
    ''' </summary>
    Private Sub frmGuestQuestionDateTime_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        Try
            ApplySettings(ButtonMessages.GuestDateTimeFieldBack, cmdBack, True)
            ApplySettings(ButtonMessages.GuestDateTimeFieldNext, cmdNext, True)
        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub

    ''' <summary>
    ''' The form loads in this order: build and place the picker, size and fill the question text,
    ''' then fill a value from the guest's stored DOB or else from a saved answer.
    ''' </summary>
    Private Sub frmGuestQuestionDateTime_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            Me.DoubleBuffered = True

            lblError.Text = String.Empty

            ' The same interval controls how long the error colours stay on the picker parts.
            timerError.Interval = g_TextBoxErrorTimerInterval

            ' The picker is created in code and fully initialised before it is added to the panel,
            ' so it is already set up when ResizeFormControls scales it by its font size.
            InitDtpDateTime()
            PanelDateTime.Controls.Add(dtpDateTime)


            globalClass.ResizeFormControls(Me, dtpDateTime.Font.Size)

            ApplySettings(LabelMessages.VisitorQuestionLabel, lblQuestionText, True)
            ' The right padding reserves room for a vertical scrollbar, and the label's width is
            ' capped to match, so long question text wraps instead of scrolling sideways.
            Dim panelScrollWidth = SystemInformation.VerticalScrollBarWidth
            tblPanelQuestionText.Padding = New Padding(0, 0, panelScrollWidth, 0)
            tblPanelQuestionText.HorizontalScroll.Enabled = False
            tblPanelQuestionText.HorizontalScroll.Visible = False
            lblQuestionText.MaximumSize = New Size(tblPanelQuestionText.Width - panelScrollWidth, 0)
            lblQuestionText.TextAlign = QuestionTextAlignment
            lblQuestionText.Text = InsertNewLine(QuestionText)

            ' A stored DOB before 1901 is treated as unset. This covers the default Date value,
            ' which is what VB's Nothing means for a Date; for example, 5/1/1900 is cleared.
            If Main.o.CurrentUser.GuestDOB < New DateTime(1901, 1, 1) Then
                Main.o.CurrentUser.GuestDOB = Nothing
            End If
            ' Nothing here compares against DateTime.MinValue. On the auto-fill path the method
            ' returns early, so any saved answer is never loaded over the stored DOB.
            If MappedColumnName = "DOB" AndAlso Main.o.CurrentUser.GuestDOB <> Nothing AndAlso CanAutoPopulate Then
                dtpDateTime.Value = Main.o.CurrentUser.GuestDOB
                ' g_CardSwiped is cleared before Next is simulated, so the automatic advance
                ' happens only once per swipe.
                If g_CardSwiped AndAlso Question.SkipAnswered Then
                    'Simulate next button click
                    g_CardSwiped = False
                    cmdNext_Click(Me, EventArgs.Empty)
                End If
                Return
            End If

            ' A saved answer is restored only when its text is non-empty. DBNull and "" both leave
            ' the picker empty.
            Dim curAnswer = CurrentAnswer
            If curAnswer IsNot Nothing AndAlso Not IsDBNull(curAnswer("Answer")) AndAlso Convert.ToString(curAnswer("Answer")) <> "" Then
                If SettingValueType = SettingValueTypes.DateTime_ Then
                    Dim d As DateTime
                    ' The exact pattern is tried first; for example "03-15-2024 14:30:00" parses
                    ' to 3:30 PM. Text in any other format falls back to Convert.ToDateTime with
                    ' the current culture, and if that throws, the catch below logs it and the
                    ' picker stays empty.
                    If DateTime.TryParseExact(Convert.ToString(curAnswer("Answer")), "MM-dd-yyyy HH:mm:ss", System.Globalization.CultureInfo.InvariantCulture, DateTimeStyles.None, d) Then
                        dtpDateTime.Value = d
                    Else
                        dtpDateTime.Value = Convert.ToDateTime(curAnswer("Answer"))
                    End If
                Else
                    dtpDateTime.Value = Convert.ToDateTime(curAnswer("Answer"))
                End If
            End If
        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Writes the picker's value into this question's row in g_GuestQuestionAnswers, updating the
    ''' row in place if one exists and adding it otherwise. Next, Back and the watchlist cancel all
    ''' call it.
    ''' </summary>
    Private Sub SaveAnswer()
        Try
            Dim columnValue As String = Nothing
            If dtpDateTime.Value IsNot Nothing Then
                columnValue = ConvertCustomColumnValueToDBType(SettingValueTypeSys, dtpDateTime.Value.Value, AutoAccountForTimezone)
            End If

            Dim curAnswer = CurrentAnswer

            ' Only a newly created row is added to the table. An existing row is edited in place,
            ' so repeated saves never create duplicate answers.
            Dim blnAdd As Boolean = True
            If curAnswer IsNot Nothing Then
                blnAdd = False
            Else
                curAnswer = g_GuestQuestionAnswers.NewRow()
            End If

            ' The two key columns are reset to 0 on every save, whatever values the row held
            ' before.
            curAnswer("QuestionAnswerSys") = 0
            curAnswer("QuestionSys") = QuestionSys
            curAnswer("GuestLogSys") = 0
            curAnswer("QuestionText") = QuestionText
            ' Answer keeps the picker's display text, while CustomColumnValueToDBType keeps the
            ' value converted for the setting type and time zone. An empty picker gives "" and
            ' Nothing respectively.
            If dtpDateTime.Value IsNot Nothing Then
                curAnswer("Answer") = dtpDateTime.ValueText
            Else
                curAnswer("Answer") = String.Empty
            End If

            ' The converted value is computed at the top of the method, from the same picker
            ' value, before the row is touched.
            curAnswer("CustomColumnValueToDBType") = columnValue
            curAnswer("IsSystem") = IsSystemQuestion
            curAnswer("CustomColumnSys") = CustomColumnSys
            curAnswer("MappedColumnName") = MappedColumnName

            If blnAdd Then
                g_GuestQuestionAnswers.Rows.Add(curAnswer)
            End If

            ' The user's DOB follows this answer, including being cleared when the answer is
            ' emptied, so it stays in step with what was saved.
            If (Question.CustomColumn.MappedColumn = CustomColumnMappedColumn.DOB) Then
                If (dtpDateTime.Value IsNot Nothing) Then
                    Main.o.CurrentUser.GuestDOB = dtpDateTime.Value.Value
                Else
                    Main.o.CurrentUser.GuestDOB = Nothing
                End If
            End If
        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub


    ''' <summary>
    ''' Handles both value changes and clicks on the picker.
    ''' </summary>
    Private Sub dtbDateTime_ValueChanged(ByVal sender As Object, ByVal e As EventArgs) Handles dtpDateTime.ValueChanged, dtpDateTime.Click
        Try
            ResetTimer()
        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Colours each date part of the picker as it is drawn, choosing among the registry error,
    ''' active and default colour pairs.
    ''' </summary>
    Private Sub dtbDateTime_FormattingDateTimePart(sender As Object, e As AdvDateTimePicker.FormattingDateTimePartEventArgs) Handles dtpDateTime.FormattingDateTimePart
        Try
            ' Error colours show only while the error timer runs and the text does not parse. The
            ' 1753, required and future-DOB errors leave a parseable value, so they show just the
            ' label message.
            If (timerError.Enabled AndAlso Not dtpDateTime.CanParseValue) Then
                e.BackColor = Color.FromArgb(GetRegistryBackColorArgb(TextBoxStates.Error_))
                e.ForeColor = Color.FromArgb(GetRegistryForeColorArgb(TextBoxStates.Error_))
            Else
                If (e.Selected) Then
                    e.BackColor = Color.FromArgb(GetRegistryBackColorArgb(TextBoxStates.Active))
                    e.ForeColor = Color.FromArgb(GetRegistryForeColorArgb(TextBoxStates.Active))
                Else
                    e.BackColor = Color.FromArgb(GetRegistryBackColorArgb(TextBoxStates.Default_))
                    e.ForeColor = Color.FromArgb(GetRegistryForeColorArgb(TextBoxStates.Default_))
                End If
            End If
        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Handles key-up on the form, not on the picker, and skips a key that another handler has
    ''' already marked as handled.
    ''' </summary>
    Private Sub dtpDateTime_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyUp
        Try
            ResetTimer()
            If (e.Handled) Then
                Exit Sub
            End If
            ' Enter acts as Next only while the Next button is both enabled and visible.
            If (e.KeyCode = Keys.Enter AndAlso cmdNext.Enabled AndAlso cmdNext.Visible) Then
                e.Handled = True
                cmdNext_Click(Me, EventArgs.Empty)
            End If
        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub

    ''' <summary>
    ''' The picker is created with the form but set up and placed in the panel only in Load, through
    ''' InitDtpDateTime.
    ''' </summary>
    Friend WithEvents dtpDateTime As New AdvDateTimePicker
    ''' <summary>
    ''' Sets up the picker between BeginInit and EndInit so that the property changes are batched,
    ''' then chooses its display format from SettingValueType.
    ''' </summary>
    Private Sub InitDtpDateTime()
        Dim componentResources As New System.ComponentModel.ComponentResourceManager(GetType(frmGuestQuestionDateTime))

        ' A Gregorian calendar is supplied only if the picker has none, so a calendar that is
        ' already set is kept.
        dtpDateTime.BeginInit()
        If dtpDateTime.CurrentCalendar Is Nothing Then
            dtpDateTime.CurrentCalendar = New System.Globalization.GregorianCalendar
        End If
        dtpDateTime.Dock = System.Windows.Forms.DockStyle.Fill
        dtpDateTime.EnableDateKeyPad = False
        dtpDateTime.EnableDateTimeList = False
        dtpDateTime.Format = AdvDateTimePicker.DateTimePickerFormat.DateTime12Hour
        dtpDateTime.Location = New System.Drawing.Point(0, 0)

        dtpDateTime.Name = "dtpDateTime"
        dtpDateTime.Padding = New System.Windows.Forms.Padding(0, 16, 0, 0)
        dtpDateTime.Size = New System.Drawing.Size(297, 166)
        dtpDateTime.TabIndex = 0

        dtpDateTime.BackColor = Color.Transparent
        dtpDateTime.Value = Nothing


        ' Whenever Me.Format is non-empty it wins as a custom format. Otherwise the seconds type
        ' shows full DateTime, the 24-hour type shows Time24Hour, and DateTime_ and every other
        ' type keep DateTime12Hour.
        If SettingValueType = SettingValueTypes.DateTimeSeconds Then
            If Not String.IsNullOrEmpty(Me.Format) Then
                dtpDateTime.Format = AdvDateTimePicker.DateTimePickerFormat.Custom
                dtpDateTime.CustomFormat = Me.Format
            Else
                dtpDateTime.Format = AdvDateTimePicker.DateTimePickerFormat.DateTime
            End If
        ElseIf SettingValueType = SettingValueTypes.DateTime24Hour Then
            If Not String.IsNullOrEmpty(Me.Format) Then
                dtpDateTime.Format = AdvDateTimePicker.DateTimePickerFormat.Custom
                dtpDateTime.CustomFormat = Me.Format
            Else
                dtpDateTime.Format = AdvDateTimePicker.DateTimePickerFormat.Time24Hour
            End If
        ElseIf SettingValueType = SettingValueTypes.DateTime_ Then
            If Not String.IsNullOrEmpty(Me.Format) Then
                dtpDateTime.Format = AdvDateTimePicker.DateTimePickerFormat.Custom
                dtpDateTime.CustomFormat = Me.Format
            Else
                dtpDateTime.Format = AdvDateTimePicker.DateTimePickerFormat.DateTime12Hour
            End If
        End If

        ' Shared settings are applied after the format is chosen, and the year, month and day
        ' labels come from the configured message text.
        ApplySettings(dtpDateTime)
        dtpDateTime.LabelYearText = GetText(LabelMessages.GuestDateTimeFieldLabelYear)
        dtpDateTime.LabelMonthText = GetText(LabelMessages.GuestDateTimeFieldLabelMonth)
        dtpDateTime.LabelDayText = GetText(LabelMessages.GuestDateTimeFieldLabelDay)
        ' The first date part is selected before EndInit, so typing starts in that part.
        dtpDateTime.SelectFirstDateTimePart(True)
        dtpDateTime.EndInit()
    End Sub

    ''' <summary>
    ''' Ends the error display: stopping the timer first means ValidateDateTimePartFormat redraws
    ''' the parts with normal colours.
    ''' </summary>
    Private Sub timerError_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles timerError.Tick
        Try
            timerError.Stop()
            dtpDateTime.ValidateDateTimePartFormat()
        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Return typed in the picker runs the same Next logic as clicking the button, without the
    ''' enabled and visible checks used by the form's KeyUp handler.
    ''' </summary>
    Private Sub DateTimePickerAnswer_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles dtpDateTime.KeyPress
        Try
            If e.KeyChar = Chr(Keys.Return) Then
                cmdNext_Click(sender, e)
            End If
        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub
End Class
