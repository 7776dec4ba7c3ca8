' Collects a guest's free-text answer to one question, with an on-screen keyboard. On load it
' restores an earlier answer, a default or mapped data. Back and Next both write the answer into
' the shared g_GuestQuestionAnswers table before navigating. When the question maps to Phone or
' GovernmentID under the matching unique-visitor filter, saving also searches existing users or
' guests and passes the first digit-for-digit match to frmGuestSignIn. The Enter key and
' tmrCardSwiped both go through cmdNext_Click, so they are held to the same empty-answer check.
Imports DAEIOBoard
Imports HelperLibrary

Public Class frmGuestQuestionFreeForm
    Private blnShiftOn As Boolean = False

    Private Sub cmdBack_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdBack.Click
        Try
            Try
                ' If saving fails, the box is cleared and the error logged, but navigation back
                ' still goes ahead; the outer Try guards only the navigation call.
                SaveAnswerInMemory()
            Catch ex As Exception
                'Error on this page can still allow the user to click the back button
                txtAnswer.Text = String.Empty
                Log.WriteLine(ex)
            End Try

            'Return to previous form, however which one is called depends on what this 
            'guest selected as their intentions on the guest SignIn form.

            o.LoadForm.GuestBackButton(False, Me)

        Catch ex As Exception
            Log.WriteLine(ex)
        End Try

    End Sub

    Private Sub cmdNext_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdNext.Click
        Try
            ' Trim makes a whitespace-only answer such as "   " count as empty.
            If Trim(txtAnswer.Text) = "" Then ' error checks to make sure something was entered before allowing the guest to proceed.
                ' Phone under the name-and-phone filter is treated as required even when the
                ' question is optional, because saving uses it to look up an existing visitor.
                If QuestionRequired OrElse (g_GuestUniqueVisitorFilter = UniqueVisitorFilters.NameAndPhone AndAlso Question.CustomColumn.MappedColumnName = "Phone") Then
                    txtAnswer.Focus()
                    GlobalMessages.ApplySettings(GlobalMessages.TextBoxStates.Error_, txtAnswer)
                    ' The error style stays on the box until timerError ticks once, after
                    ' g_TextBoxErrorTimerInterval.
                    timerError.Start()
                    GlobalMessages.ApplySettings(GlobalMessages.LabelMessages.EnterAnswerBeforeContinuing, lblError, True)
                    Exit Sub
                End If
            End If


            ' Saving must come before navigation so the next form sees this answer in
            ' g_GuestQuestionAnswers.
            SaveAnswerInMemory()

            o.LoadForm.GuestNextButton(Me)
        Catch ex As Exception
            Log.WriteLine(ex)
            AdvMessageBox.Show(ex, "Error", AdvMessageBoxIcon.Error)
        End Try

    End Sub

    ''' <summary>
    ''' Proper-cases the text, converts it to the column's DB type, may look up a returning visitor,
    ''' then inserts or updates this question's row in g_GuestQuestionAnswers.
    ''' </summary>
    Private Sub SaveAnswerInMemory()
        Dim row As DataRow

        ' The proper-cased text is written back to the box, so the stored Answer, the converted
        ' value and the displayed text all agree.
        txtAnswer.Text = o.Functions.FormatProperCase(txtAnswer.Text)

        ' Converted from the already proper-cased text, using the question's value type and
        ' timezone setting.
        Dim dbTypeAnswer As Object

        ' All possible values should be converted to datatypes of the DB.
        dbTypeAnswer = ConvertCustomColumnValueToDBType(SettingValueTypeSys, txtAnswer.Text, AutoAccountForTimezone)


        ' Kept on the current user; Load checks it later to drop the keyboard and possibly
        ' auto-advance.
        If Question.CustomColumn.MappedColumnName = "GovernmentID" Then
            o.CurrentUser.GuestGovernmentID = txtAnswer.Text
        End If

        If (g_GuestUniqueVisitorFilter = UniqueVisitorFilters.NameAndPhone AndAlso Question.CustomColumn.MappedColumnName = "Phone") _
            OrElse (g_GuestUniqueVisitorFilter = UniqueVisitorFilters.NameAndGovernmentID AndAlso Question.CustomColumn.MappedColumnName = "GovernmentID") Then

            Dim phoneSearchDS As DataSet = Nothing

            ' Patients are searched with eb_SearchUsers by contact name with BestMatch 1; other
            ' guests are searched with eb_SearchGuests by guest name.
            If g_GuestUserTypeOption = UserTypes.Patient Then
                g_strSQL = "EXEC eb_SearchUsers "
                g_strSQL &= "   @OrganizationSys = " & o.DataAccess.DBInNum(g_OrganizationSys, False)
                g_strSQL &= "  ,@BestMatch = " & o.DataAccess.DBInNum(1, False)
                g_strSQL &= "  ,@ContactName = " & o.DataAccess.DBIn(o.CurrentUser.GuestName, False, True, True, False)

            Else
                g_strSQL = "EXEC eb_SearchGuests "

                ' Falls back to FullName when no guest name has been entered yet.
                If String.IsNullOrWhiteSpace(o?.CurrentUser?.GuestName) Then
                    g_strSQL &= "@GuestName = " & o.DataAccess.DBIn(o.CurrentUser.FullName, False, False, False, False) & ", "
                Else
                    g_strSQL &= "@GuestName = " & o.DataAccess.DBIn(o.CurrentUser.GuestName, False, False, False, False) & ", "
                End If

                g_strSQL &= "@OrganizationSys = " & o.DataAccess.DBInNum(g_OrganizationSys, False) & ", "
                g_strSQL &= "@ShowFilter = 4, "
                g_strSQL &= "@PreRegisteredFilter = 2"


            End If

            phoneSearchDS = o.DataAccess.LoadSQLFromWeb(g_strSQL)

            ' A load error is shown but does not stop the save; a Nothing dataset simply skips
            ' matching.
            If o.DataAccess.exFromLoadSQL IsNot Nothing Then
                AdvMessageBox.Show(o.DataAccess.exFromLoadSQL)
            End If

            If phoneSearchDS IsNot Nothing _
                AndAlso phoneSearchDS.Tables.Count > 0 _
                AndAlso phoneSearchDS.Tables(0).Rows.Count > 0 Then

                ' Only the first matching row is used. The answer is compared with both the Phone
                ' and GovernmentID columns whichever filter is active.
                For i = 0 To phoneSearchDS.Tables(0).Rows.Count - 1
                    If CompareNumbers(txtAnswer.Text, Convert.ToString(phoneSearchDS.Tables(0).Rows(i)("Phone"))) OrElse CompareNumbers(txtAnswer.Text, Convert.ToString(phoneSearchDS.Tables(0).Rows(i)("GovernmentID"))) Then
                        frmGuestSignIn.OnSelectingLoggedInVisitor(phoneSearchDS.Tables(0).Rows(i))
                        Exit For
                    End If
                Next

            End If

        End If


        ' Reusing the existing row means repeated Back/Next visits update one row rather than
        ' adding duplicates.
        row = CurrentAnswer

        Dim blnExistingAnswer As Boolean = Not (row Is Nothing)

        If blnExistingAnswer = False Then
            row = g_GuestQuestionAnswers.NewRow
        End If

        ' Reset to 0 on every save, whether the row is new or reused.
        row("QuestionAnswerSys") = 0

        row("QuestionSys") = QuestionSys
        row("GuestLogSys") = 0      'Will be set when the data is actually saved.
        row("QuestionText") = QuestionText
        row("Answer") = txtAnswer.Text
        row("CustomColumnValueToDBType") = dbTypeAnswer
        row("IsSystem") = IsSystemQuestion
        row("CustomColumnSys") = CustomColumnSys
        row("MappedColumnName") = MappedColumnName

        ' Only a newly created row is added; an existing row is already in the table.
        If blnExistingAnswer = False Then
            g_GuestQuestionAnswers.Rows.Add(row)
        End If


    End Sub

    ''' <summary>
    ''' Compares two strings by their digits alone, e.g. "(12) 34-5" and "1-2345" both reduce to
    ''' "12345" and match. Nothing, or a value with no digits such as "N/A", never matches, so two
    ''' blank values are not treated as equal.
    ''' </summary>
    Private Function CompareNumbers(number1 As String, number2 As String) As Boolean
        Dim phone1, phone2 As String
        phone1 = Nothing
        phone2 = Nothing

        If number1 Is Nothing OrElse number2 Is Nothing Then Return False

        phone1 = New String(number1.Where(Function(c) Char.IsDigit(c)).ToArray())
        phone2 = New String(number2.Where(Function(c) Char.IsDigit(c)).ToArray())

        If phone1.Length = 0 OrElse phone2.Length = 0 Then Return False

        Return phone1 = phone2
    End Function


    ''' <summary>
    ''' Runs on every activation, so button text, box style and keyboard settings are reapplied
    ''' whenever the form regains focus.
    ''' </summary>
    Private Sub frmGuestQuestionFreeForm_Activated(sender As Object, e As EventArgs) Handles Me.Activated
        Try
            GlobalMessages.ApplySettings(GlobalMessages.ButtonMessages.GuestTextFieldBack, cmdBack, True)
            GlobalMessages.ApplySettings(GlobalMessages.ButtonMessages.GuestTextFieldNext, cmdNext, True)

            GlobalMessages.ApplySettings(GlobalMessages.TextBoxStates.Default_, txtAnswer)
            GlobalMessages.ApplySettings(GlobalMessages.CustomControls.Keyboard, keyboardControl)

            txtAnswer.Focus()

        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub

    Private Sub frmGuestQuestionFreeForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Dim answerRow As DataRow


        Try

            Me.DoubleBuffered = True

            Log.WriteLine("Loading Guest Question Free Form")

            globalClass.ResizeFormControls(Me, 16.0!)

            GlobalMessages.ApplySettings(GlobalMessages.LabelMessages.VisitorQuestionLabel, lblQuestionText, True)

            ' Padding reserves the scroll bar's width so the label wraps inside the panel instead
            ' of scrolling sideways; a MaximumSize height of 0 leaves the height unlimited.
            Dim scrollBarWidth As Integer = SystemInformation.VerticalScrollBarWidth
            tblPanelQuestionText.Padding = New Padding(0, 0, scrollBarWidth, 0)
            tblPanelQuestionText.HorizontalScroll.Enabled = False
            tblPanelQuestionText.HorizontalScroll.Visible = False
            lblQuestionText.MaximumSize = New Size(tblPanelQuestionText.Width - scrollBarWidth, 0)
            lblQuestionText.TextAlign = QuestionTextAlignment

            lblQuestionText.Text = InsertNewLine(QuestionText)

            timerError.Interval = g_TextBoxErrorTimerInterval

            lblError.Text = String.Empty


            ' Restore order: a saved answer first, then DefaultValue, then MappedData, each used
            ' only when the box is still empty.
            answerRow = CurrentAnswer
            If Not answerRow Is Nothing AndAlso Not IsDBNull(answerRow("Answer")) Then
                txtAnswer.Text = GetAnswerValueFormatted(Convert.ToString(answerRow("Answer")))
            End If

            If String.IsNullOrEmpty(txtAnswer.Text) AndAlso Not String.IsNullOrEmpty(DefaultValue) Then
                txtAnswer.Text = DefaultValue
            ElseIf String.IsNullOrEmpty(txtAnswer.Text) AndAlso Not String.IsNullOrEmpty(MappedData) Then
                txtAnswer.Text = MappedData
            End If
            ' When the government ID is already known, the keyboard is disposed. If a card was
            ' swiped and IDs are being collected, tmrCardSwiped then moves on without guest input.
            If Not String.IsNullOrWhiteSpace(o.CurrentUser.GuestGovernmentID) AndAlso Question.CustomColumn.MappedColumnName = "GovernmentID" Then
                Log.WriteLine(String.Format("Hit: {0}", Question.CustomColumn.MappedColumnName))
                keyboardControl.Dispose()
                If g_CardSwiped Then
                    If g_collectGovernmentID Then
                        If Not String.IsNullOrWhiteSpace(o.CurrentUser.GuestGovernmentID) Then
                            tmrCardSwiped.Start()
                        End If
                    End If
                End If
            End If

            ' Choice-format questions get the numbers-only keyboard.
            If Question.CustomColumn.DataTypeFormatSys = DataTypeFormats.Choice Then
                keyboardControl.KeyboardType = HelperLibrary.Keyboard.KeyboardControl.KeyboardTypes.Numbers_No_Format_Enabled
            End If

            Me.ResizePanel()

            ' On short screens everything below the question is pushed down. For g_ScreenHeight
            ' 800, questionTextSpacing is 0.14 * 800 = 112, so txtAnswer and the keyboard panel
            ' move down 112 pixels. The question panel grows to end at the new txtAnswer top.
            If g_ScreenHeight <= 800 Then


                Dim questionTextSpacing As Integer = 0.14 * g_ScreenHeight
                Dim txtAnswerTop As Integer = questionTextSpacing + txtAnswer.Top

                tblPanelQuestionText.AutoSize = False
                Dim tblPanelQuestionTextHeight As Integer = txtAnswerTop - tblPanelQuestionText.Top

                tblPanelQuestionText.Height = tblPanelQuestionTextHeight

                txtAnswer.Top = txtAnswerTop

                Dim topPosition As Integer = panelKeyBoard.Top
                panelKeyBoard.Top = questionTextSpacing + topPosition
                ' Brings these to the front so the taller question panel cannot cover them.
                txtAnswer.BringToFront()
                cmdBack.BringToFront()
                cmdNext.BringToFront()

            End If

            panelKeyBoard.Visible = True

            o.LoadForm.MainBackground(Me)

            txtAnswer.Focus()


        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Stretches the keyboard panel to the form width, leaving a 5-pixel margin on each side.
    ''' </summary>
    Private Sub ResizePanel()
        panelKeyBoard.Width = Me.Width - 10
        panelKeyBoard.Left = 5
    End Sub

    ''' <summary>
    ''' Reapplies proper casing, then moves the caret to the end, because replacing Text would
    ''' otherwise leave it at the start.
    ''' </summary>
    Private Sub txtCompanyName_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            txtAnswer.Text = o.Functions.FormatProperCase(txtAnswer.Text)
            txtAnswer.Select(txtAnswer.Text.Length, 0)
        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub

    Private Sub txtAnswer_KeyUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtAnswer.KeyUp
        ' Any key release resets the base form's timer, so typing counts as activity.
        MyBase.ResetTimer()
    End Sub

    ''' <summary>
    ''' UTC date-time answers are returned as their raw string; all others go through
    ''' GetColumnValueFormatted. An empty result falls back to the column's DefaultText, or "" when
    ''' that is empty.
    ''' </summary>
    Private Function GetAnswerValueFormatted(ByVal value) As String
        'NOTE:  This function is nearly identical to a copy of it in frmGuestSearchResults in this project.
        '       If updates are required to this function, then original or older code should be tested in both places.


        'This function prepares a column's saved value for display back to the guest user.

        Dim formattedValueDefault As String

        Dim dataTypeFormat As BasicData.BDDataTypeFormats = Question.CustomColumn.DataTypeFormat
        Dim column As BasicData.BDCustomColumns = Question.CustomColumn
        If column Is Nothing Then
            If value Is Nothing Then
                Return value
            Else
                Return Convert.ToString(value)
            End If
        End If

        'Get the default text.
        formattedValueDefault = ""
        If Not String.IsNullOrEmpty(column.DefaultText) Then formattedValueDefault = column.DefaultText

        Dim retVal As String


        If column IsNot Nothing AndAlso column.SettingValueType = SettingValueTypes.DateTime AndAlso Not dataTypeFormat Is Nothing AndAlso dataTypeFormat.StringDataFormat = StringDataFormats.UTCDateTime Then
            retVal = CStr(IIf(value Is Nothing, Nothing, Convert.ToString(value)))

        Else
            retVal = BasicData.BDCustomColumns.GetColumnValueFormatted(column, dataTypeFormat, value)
        End If

        If String.IsNullOrEmpty(retVal) Then retVal = formattedValueDefault
        Return retVal

    End Function

    Private Sub txtAnswer_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtAnswer.Enter
        GlobalMessages.ApplySettings(GlobalMessages.TextBoxStates.Active, txtAnswer)
    End Sub

    Private Sub txtAnswer_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtAnswer.Leave
        GlobalMessages.ApplySettings(GlobalMessages.TextBoxStates.Default_, txtAnswer)
    End Sub

    ''' <summary>
    ''' Acts as a one-shot: it stops itself, then restores the Active or Default style depending on
    ''' whether the box has focus.
    ''' </summary>
    Private Sub timerError_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles timerError.Tick
        timerError.Stop()

        If txtAnswer.Focused Then
            GlobalMessages.ApplySettings(GlobalMessages.TextBoxStates.Active, txtAnswer)
        Else
            GlobalMessages.ApplySettings(GlobalMessages.TextBoxStates.Default_, txtAnswer)
        End If
    End Sub

    Private Sub keyboardControl_KeyboardKeyClick(ByVal sender As Object, ByVal e As Keyboard.KeyboardEventArgs) Handles keyboardControl.KeyboardKeyClick
        'This code was copied to general keyboard control.
        Try

            ' Only enabled plain keys are handled; any advanced key type is ignored here.
            If e.KeyboardKey Is Nothing Then Exit Sub
            If Not e.KeyboardKey.Enabled Then Exit Sub
            If e.KeyboardKey.KeyType <> Keyboard.KeyboardControl.AdvancedKeyType.None Then Exit Sub

            ' Focus must be in txtAnswer before keystrokes are sent, or they would go to whatever
            ' control has focus.
            If Not txtAnswer.Focused Then
                txtAnswer.Focus()
            End If

            ' "Clear", compared case-insensitively, empties the box instead of being typed as
            ' text.
            If String.Compare(e.KeyboardKey.Value, "Clear", True) = 0 Then
                txtAnswer.ResetText()
            Else
                HelperLibrary.Keyboard.HelperMethods.SendKeyStrokes(keyboardControl, e.KeyboardKey)
            End If

        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub

    Private Sub txtAnswer_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtAnswer.KeyPress
        Try
            ' Enter acts as Next, with the same empty-answer check.
            If (e.KeyChar = ChrW(Keys.Enter)) Then
                cmdNext_Click(sender, e)
            End If
        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub


    Private Sub tmrCardSwiped_Tick(sender As Object, e As EventArgs) Handles tmrCardSwiped.Tick
        ' Skipped if the form is closed or hidden. Stopping before the click makes the
        ' auto-advance fire only once.
        If Me.IsDisposed OrElse Not Me.Visible Then Exit Sub
        tmrCardSwiped.Stop()
        cmdNext_Click(sender, e)
    End Sub
End Class
