' Implements one guest question page that takes a date, date-time or time answer through an
' AdvDateTimePicker built in code. Load builds and formats the picker, then fills it from the
' stored DOB or from an earlier answer row. Back saves without checks, and Next runs a chain of
' checks before saving and moving on. SaveAnswer writes the answer into g_GuestQuestionAnswers and
' keeps GuestDOB in step. timerError keeps the error colouring on the picker until it ticks, and
' typing or clicking restarts it through ResetTimer.
Imports System.Globalization
Imports DAEIOBoard

Public Class frmGuestQuestionDateTime

#Region "Page Load"
    ''' <summary>
    ''' Back commits the typed parts and saves whatever the picker holds, even an invalid or empty
    ''' value, because it runs none of the checks that Next runs.
    ''' </summary>
    Private Sub cmdBack_Click(sender As Object, e As EventArgs) Handles cmdBack.Click
        Try
            dtpDateTime.CommitChanges()
            SaveAnswer()
            o.LoadForm.GuestBackButton(False, Me)

        Catch exp As Exception
            Log.WriteLine(exp)
        End Try
    End Sub

    Private Sub cmdNext_Click(sender As Object, e As EventArgs) Handles cmdNext.Click
        Try
            ' Parts still being edited must be committed first so that IsValueValid and Value
            ' reflect what the guest typed.
            dtpDateTime.CommitChanges()

            ' Each failed check follows the same pattern. It shows a message in lblError and
            ' returns without saving. It starts timerError and re-checks part formats only when
            ' the timer is not already running, so repeated presses do not restart the error
            ' period.
            If Not dtpDateTime.IsValueValid Then
                GlobalMessages.ApplySettings(GlobalMessages.LabelMessages.InvalidValue, lblError, True)
                dtpDateTime.FocusFirstInvalidDateTimePart()
                If Not timerError.Enabled Then
                    timerError.Start()
                    dtpDateTime.ValidateDateTimePartFormat()
                End If

                Exit Sub
            End If

            ' Value is nullable, so an empty picker skips this check. Any date earlier than 1
            ' January 1753 is rejected with the DateMustBeAfter1753 message.
            If dtpDateTime.Value IsNot Nothing AndAlso dtpDateTime.Value < #01/01/1753# Then
                GlobalMessages.ApplySettings(GlobalMessages.LabelMessages.DateMustBeAfter1753, lblError, True)
                If Not timerError.Enabled Then
                    timerError.Start()
                    dtpDateTime.ValidateDateTimePartFormat()
                End If
                Exit Sub
            End If

            ' For the system DOB question an empty value fails only when the question is required.
            ' A DOB later than today also fails, and a DOB equal to today is accepted.
            If IsSystemQuestion AndAlso MappedColumnName = "DOB" Then
                If QuestionRequired AndAlso dtpDateTime.Value Is Nothing Then
                    GlobalMessages.ApplySettings(GlobalMessages.LabelMessages.EnterAnswerBeforeContinuing, lblError, True)
                    If Not timerError.Enabled Then
                        timerError.Start()
                        dtpDateTime.ValidateDateTimePartFormat()
                    End If
                    Exit Sub
                End If

                ' make sure DOB isn't in future
                If dtpDateTime.Value IsNot Nothing AndAlso dtpDateTime.Value > Date.Today Then
                    GlobalMessages.ApplySettings(GlobalMessages.LabelMessages.DOBMustBeTodayOrBefore, lblError, True)
                    If Not timerError.Enabled Then
                        timerError.Start()
                        dtpDateTime.ValidateDateTimePartFormat()
                    End If
                    Exit Sub
                End If
            Else
                ' For every other question an empty value fails only when QuestionRequired is set.
                ' A non-empty value needs no further check here.
                If dtpDateTime.Value Is Nothing Then
                    If QuestionRequired Then
                        GlobalMessages.ApplySettings(GlobalMessages.LabelMessages.EnterAnswerBeforeContinuing, lblError, True)
                        If Not timerError.Enabled Then
                            timerError.Start()
                            dtpDateTime.ValidateDateTimePartFormat()
                        End If
                        Exit Sub
                    End If
                End If
            End If

            ' This branch tests Question.CustomColumn.MappedColumn against VisitorDOB, whereas the
            ' checks above tested the MappedColumnName string "DOB". When it matches and a value
            ' exists, GuestDOB is set before the search below uses it.
            If IsSystemQuestion Then
                If Question.CustomColumn.MappedColumn = CustomColumnMappedColumn.VisitorDOB Then
                    If dtpDateTime.Value IsNot Nothing Then
                        o.CurrentUser.GuestDOB = dtpDateTime.Value.Value
                        If g_GuestUniqueVisitorFilter = UniqueVisitorFilters.NameAndDOB Then
                            Dim dst As DataSet = Nothing
                            ' Patient user types search with eb_SearchUsers and named parameters.
                            ' Other types call eb_SearchGuests, passing the name and organization
                            ' by position and the DOB and pre-registered filter by name.
                            If g_GuestUserTypeOption = UserTypes.Patient Then
                                g_strSQL = "EXEC eb_SearchUsers "
                                g_strSQL &= "   @OrganizationSys = " & o.DataAccess.DBInNum(g_OrganizationSys, False)
                                g_strSQL &= "  ,@UserTypeSys = " & o.DataAccess.DBInNum(UserTypes.Patient, False)
                                g_strSQL &= "  ,@BestMatch = " & o.DataAccess.DBInNum(1, False)
                                g_strSQL &= "  ,@ContactName = " & o.DataAccess.DBIn(o.CurrentUser.GuestName, False, True, True, False)
                                g_strSQL &= "  ,@DOB = " & o.DataAccess.DBInDate(CDate(dtpDateTime.Value))
                            Else
                                g_strSQL = "EXEC eb_SearchGuests "
                                g_strSQL &= o.DataAccess.DBIn(o.CurrentUser.GuestName, False, True, True, False) & ", "
                                g_strSQL &= o.DataAccess.DBInNum(g_OrganizationSys, False) & ", "
                                g_strSQL &= "@GuestDOB = " & o.DataAccess.DBInDate(CDate(dtpDateTime.Value))
                                g_strSQL &= "  ,@PreRegisteredFilter = 2"
                            End If
                            dst = o.DataAccess.LoadSQLFromWeb(g_strSQL)
                            ' A load error is only shown in a message box, and execution then goes
                            ' on to the result check below.
                            If Not o.DataAccess.exFromLoadSQL Is Nothing Then
                                AdvMessageBox.Show(o.DataAccess.exFromLoadSQL)
                            End If

                            If dst.Tables.Count > 0 AndAlso dst.Tables(0).Rows.Count > 0 Then
                                ' if customer entered the name and dob for a pre-registered guest, figure out the remaining questions to answer
                                If o.CurrentUser.GuestName = GetFullName(o.DataAccess.DBOStr(dst.Tables(0).Rows(0)("FirstName")), o.DataAccess.DBOStr(dst.Tables(0).Rows(0)("LastName"))) Then
                                    frmGuestSignIn.OnSelectingLoggedInVisitor(dst.Tables(0).Rows(0))
                                End If
                            End If
                        End If
                    End If
                End If
            End If

            ' The error text is cleared and the answer saved before GuestNextButton runs, so the
            ' next page sees the stored answer.
            lblError.Text = String.Empty
            SaveAnswer()
            o.LoadForm.GuestNextButton(Me)
        Catch exp As Exception
            Log.WriteLine(exp)
        End Try
    End Sub

    Private Sub frmGuestQuestionDateTime_Activated(sender As Object, e As EventArgs) Handles Me.Activated
        Try
            GlobalMessages.ApplySettings(GlobalMessages.ButtonMessages.GuestDateTimeFieldBack, cmdBack, True)
            GlobalMessages.ApplySettings(GlobalMessages.ButtonMessages.GuestDateTimeFieldNext, cmdNext, True)
        Catch exp As Exception
            Log.WriteLine(exp)
        End Try
    End Sub

    ''' <summary>
    ''' The picker is created in code and must be fully configured before it is added to the panel
    ''' and before the form is resized from its font size.
    ''' </summary>
    Private Sub frmGuestQuestionDateTime_Load(sender As Object, e As EventArgs) Handles Me.Load
        Try
            lblError.Text = String.Empty
            timerError.Interval = g_TextBoxErrorTimerInterval

            InitDtpDateTime()

            PanelDateTime.Controls.Add(dtpDateTime)

            globalClass.ResizeFormControls(Me, dtpDateTime.Font.Size)

            GlobalMessages.ApplySettings(GlobalMessages.LabelMessages.VisitorQuestionLabel, lblQuestionText, True)
            Dim vScrollBarWidth As Integer = SystemInformation.VerticalScrollBarWidth
            ' Right padding equal to the scroll bar width keeps wrapped question text clear of the
            ' vertical bar. The label's maximum width is reduced by the same amount, and its
            ' height of 0 leaves it unlimited, so with a 600-pixel panel and a 17-pixel bar the
            ' text wraps at 583 pixels.
            tblPanelQuestionText.Padding = New Padding(0, 0, vScrollBarWidth, 0)

            tblPanelQuestionText.HorizontalScroll.Enabled = False
            tblPanelQuestionText.HorizontalScroll.Visible = False
            lblQuestionText.MaximumSize = New Size(tblPanelQuestionText.Width - vScrollBarWidth, 0)
            lblQuestionText.TextAlign = QuestionTextAlignment
            lblQuestionText.Text = QuestionText

            ' Check for a minimum acceptable DOB date.
            If o.CurrentUser.GuestDOB < New Date(1901, 1, 1) Then
                o.CurrentUser.GuestDOB = Nothing
            End If

            ' An unset Date equals Nothing (Date.MinValue), so a DOB cleared by the 1901 check
            ' above is never auto-filled. Without auto-fill, the picker is loaded from the stored
            ' Answer column instead.
            If IsSystemQuestion AndAlso MappedColumnName = "DOB" AndAlso o.CurrentUser.GuestDOB <> Nothing AndAlso CanAutoPopulate Then
                Dim dt As Date = o.CurrentUser.GuestDOB
                dtpDateTime.Value = dt
            Else
                Dim drCurrentAnswer As DataRow = CurrentAnswer
                If drCurrentAnswer IsNot Nothing AndAlso Not IsDBNull(drCurrentAnswer("Answer")) AndAlso Convert.ToString(drCurrentAnswer("Answer")) <> "" Then
                    If SettingValueType = SettingValueTypes.Time Then
                        ' THE DATE RELATED TYPES ARE STORED AS YYYY-MM-DD AND TIME IS STORED AS MM-dd-yyyy HH:mm:ss
                        Dim timeValue As DateTime
                        ' When the text does not match the exact invariant format, it falls back
                        ' to Convert.ToDateTime, which parses with the current culture.
                        If DateTime.TryParseExact(Convert.ToString(drCurrentAnswer("Answer")), "MM-dd-yyyy HH:mm:ss", CultureInfo.InvariantCulture, DateTimeStyles.None, timeValue) Then
                            dtpDateTime.Value = timeValue
                        Else
                            dtpDateTime.Value = Convert.ToDateTime(drCurrentAnswer("Answer"))
                        End If
                    Else
                        dtpDateTime.Value = Convert.ToDateTime(drCurrentAnswer("Answer"))
                    End If
                End If
            End If

            o.LoadForm.MainBackground(Me)
        Catch exp As Exception
            Log.WriteLine(exp)
        End Try
    End Sub

#End Region

    ''' <summary>
    ''' The DB-typed value is Nothing when the picker is empty, but the Answer column then gets an
    ''' empty string. Load treats an empty Answer as no answer.
    ''' </summary>
    Private Sub SaveAnswer()
        Try
            Dim NewAnswerValueToDBType As String = Nothing

            If dtpDateTime.Value IsNot Nothing Then
                NewAnswerValueToDBType = ConvertCustomColumnValueToDBType(SettingValueTypeSys, dtpDateTime.Value.Value, AutoAccountForTimezone)
            End If

            Dim drAnswer As DataRow = CurrentAnswer
            ' AddRow is True when CurrentAnswer already returned a row. The row is appended to
            ' g_GuestQuestionAnswers only when it was newly created, so an existing answer is
            ' updated in place rather than duplicated.
            Dim AddRow As Boolean = (drAnswer IsNot Nothing)
            If drAnswer Is Nothing Then
                drAnswer = g_GuestQuestionAnswers.NewRow
            End If

            ' QuestionAnswerSys and GuestLogSys are reset to 0 on every save, whether the row is
            ' new or existing.
            drAnswer("QuestionAnswerSys") = 0
            drAnswer("QuestionSys") = QuestionSys
            drAnswer("GuestLogSys") = 0
            drAnswer("QuestionText") = lblQuestionText.Text

            If dtpDateTime.Value IsNot Nothing Then
                ' Answer holds the picker's ValueText, and Load later parses that text back. The
                ' Time format and the fallback parse must therefore accept what ValueText
                ' produces.
                drAnswer("Answer") = dtpDateTime.ValueText
            Else
                drAnswer("Answer") = String.Empty
            End If

            drAnswer("CustomColumnValueToDBType") = NewAnswerValueToDBType
            drAnswer("IsSystem") = IsSystemQuestion
            drAnswer("CustomColumnSys") = CustomColumnSys
            drAnswer("MappedColumnName") = MappedColumnName

            If Not AddRow Then
                g_GuestQuestionAnswers.Rows.Add(drAnswer)
            End If

            ' Saving also mirrors the answer into GuestDOB for the visitor DOB question. An empty
            ' picker clears GuestDOB, so a DOB cleared before pressing Back is also cleared on
            ' that property.
            If IsSystemQuestion Then
                If Question.CustomColumn.MappedColumn = CustomColumnMappedColumn.VisitorDOB Then
                    If dtpDateTime.Value IsNot Nothing Then
                        o.CurrentUser.GuestDOB = dtpDateTime.Value.Value
                    Else
                        o.CurrentUser.GuestDOB = Nothing
                    End If
                End If
            End If
        Catch exp As Exception
            Log.WriteLine(exp)
        End Try
    End Sub

    ''' <summary>
    ''' Both a value change and a click restart the error timer through ResetTimer.
    ''' </summary>
    Private Sub dtbDateTime_ValueChanged(sender As Object, e As EventArgs) Handles dtpDateTime.ValueChanged, dtpDateTime.Click
        Try
            ResetTimer()
        Catch exp As Exception
            Log.WriteLine(exp)
        End Try
    End Sub
    ''' <summary>
    ''' This runs for each date-time part as it is drawn. Error colours apply only while timerError
    ''' runs and the value cannot be parsed. Otherwise the selected part gets Active colours and the
    ''' other parts get Default colours, all read through GlobalMessages.
    ''' </summary>
    Private Sub dtbDateTime_FormattingDateTimePart(sender As Object, e As HelperLibrary.AdvDateTimePicker.FormattingDateTimePartEventArgs) Handles dtpDateTime.FormattingDateTimePart
        Try

            If timerError.Enabled AndAlso Not dtpDateTime.CanParseValue Then
                e.BackColor = Color.FromArgb(GlobalMessages.GetRegistryBackColorArgb(GlobalMessages.TextBoxStates.Error_))
                e.ForeColor = Color.FromArgb(GlobalMessages.GetRegistryForeColorArgb(GlobalMessages.TextBoxStates.Error_))
            Else
                If e.Selected Then
                    e.BackColor = Color.FromArgb(GlobalMessages.GetRegistryBackColorArgb(GlobalMessages.TextBoxStates.Active))
                    e.ForeColor = Color.FromArgb(GlobalMessages.GetRegistryForeColorArgb(GlobalMessages.TextBoxStates.Active))
                Else
                    e.BackColor = Color.FromArgb(GlobalMessages.GetRegistryBackColorArgb(GlobalMessages.TextBoxStates.Default_))
                    e.ForeColor = Color.FromArgb(GlobalMessages.GetRegistryForeColorArgb(GlobalMessages.TextBoxStates.Default_))
                End If
            End If
        Catch exp As Exception
            Log.WriteLine(exp)
        End Try
    End Sub

    ''' <summary>
    ''' This handles KeyUp for the whole form, not only the picker. Enter triggers Next only when
    ''' cmdNext is enabled and visible, and a key already marked handled only restarts the timer.
    ''' </summary>
    Private Sub dtpDateTime_KeyUp(sender As Object, e As KeyEventArgs) Handles Me.KeyUp
        Try
            ResetTimer()

            If e.Handled = True Then
                Exit Sub
            End If
            If e.KeyCode = Keys.Enter AndAlso cmdNext.Enabled AndAlso cmdNext.Visible Then
                e.Handled = True
                cmdNext_Click(Me, EventArgs.Empty)
            End If
        Catch exp As Exception
            Log.WriteLine(exp)
        End Try
    End Sub

    Private Sub InitDtpDateTime()
        Dim resources As New System.ComponentModel.ComponentResourceManager(GetType(frmGuestQuestionDateTime))

        ' The property changes are bracketed by BeginInit and EndInit, and the value is set to
        ' Nothing so the picker starts empty until Load fills it.
        dtpDateTime.BeginInit()

        ' assign default as always Gregorian (regardless of host OS language) so we don't show years like 34 for 1934
        If dtpDateTime.CurrentCalendar Is Nothing Then
            dtpDateTime.CurrentCalendar = New System.Globalization.GregorianCalendar()
        End If

        dtpDateTime.Dock = System.Windows.Forms.DockStyle.Fill
        dtpDateTime.EnableDateKeyPad = False
        dtpDateTime.EnableDateTimeList = False
        dtpDateTime.Format = HelperLibrary.AdvDateTimePicker.DateTimePickerFormat.Medium
        dtpDateTime.Location = New System.Drawing.Point(0, 0)
        dtpDateTime.Name = "dtpDateTime"
        dtpDateTime.Padding = New System.Windows.Forms.Padding(0, 16, 0, 0)
        dtpDateTime.Size = New System.Drawing.Size(297, 166)
        dtpDateTime.TabIndex = 0
        dtpDateTime.BackColor = System.Drawing.Color.Transparent
        dtpDateTime.Value = Nothing

        ' A non-empty Format string always wins as a custom format. Otherwise Date uses LongDate,
        ' DateTime uses ShortDateShortTime, and Time uses Medium. Any other value type keeps the
        ' Medium format set above.
        If SettingValueType = SettingValueTypes.Date Then
            If Not String.IsNullOrEmpty(Format) Then
                dtpDateTime.Format = HelperLibrary.AdvDateTimePicker.DateTimePickerFormat.Custom
                dtpDateTime.CustomFormat = Format
            Else
                dtpDateTime.Format = HelperLibrary.AdvDateTimePicker.DateTimePickerFormat.LongDate
            End If
        ElseIf SettingValueType = SettingValueTypes.DateTime Then
            If Not String.IsNullOrEmpty(Format) Then
                dtpDateTime.Format = HelperLibrary.AdvDateTimePicker.DateTimePickerFormat.Custom
                dtpDateTime.CustomFormat = Format
            Else
                dtpDateTime.Format = HelperLibrary.AdvDateTimePicker.DateTimePickerFormat.ShortDateShortTime
            End If
        ElseIf SettingValueType = SettingValueTypes.Time Then
            If Not String.IsNullOrEmpty(Format) Then
                dtpDateTime.Format = HelperLibrary.AdvDateTimePicker.DateTimePickerFormat.Custom
                dtpDateTime.CustomFormat = Format
            Else
                dtpDateTime.Format = HelperLibrary.AdvDateTimePicker.DateTimePickerFormat.Medium
            End If
        End If

        GlobalMessages.ApplySettings(dtpDateTime)

        ' The year, month and day captions come from GlobalMessages rather than from the picker's
        ' defaults.
        dtpDateTime.LabelYearText = GlobalMessages.GetText(GlobalMessages.LabelMessages.GuestDateTimeFieldLabelYear)
        dtpDateTime.LabelMonthText = GlobalMessages.GetText(GlobalMessages.LabelMessages.GuestDateTimeFieldLabelMonth)
        dtpDateTime.LabelDayText = GlobalMessages.GetText(GlobalMessages.LabelMessages.GuestDateTimeFieldLabelDay)

        dtpDateTime.SelectFirstDateTimePart(True) ' display initial focus rectangle

        dtpDateTime.EndInit()
    End Sub

    ''' <summary>
    ''' The timer fires once, then stops. Re-validating after the stop lets FormattingDateTimePart
    ''' fall back to Active or Default colours, since the error colours depend on the timer being
    ''' enabled.
    ''' </summary>
    Private Sub timerError_Tick(sender As Object, e As EventArgs) Handles timerError.Tick
        Try
            timerError.Stop()
            dtpDateTime.ValidateDateTimePartFormat()
        Catch exp As Exception
            Log.WriteLine(exp)
        End Try
    End Sub

    ''' <summary>
    ''' A carriage return typed inside the picker also runs the full Next validation and navigation.
    ''' </summary>
    Private Sub DateTimePickerAnswer_KeyPress(sender As Object, e As KeyPressEventArgs) Handles dtpDateTime.KeyPress
        Try
            If e.KeyChar = ControlChars.Cr Then
                ' if they press enter go to the next form
                cmdNext_Click(sender, e)
            End If
        Catch exp As Exception
            Log.WriteLine(exp)
        End Try
    End Sub
End Class
