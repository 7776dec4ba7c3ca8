Imports System.ComponentModel
Imports System.Drawing.Bitmap

Imports System.Text

Imports DAEIOBoard
Imports HelperLibrary.Keyboard
Imports TemperatureServiceHost

Public Class frmGuestQuestionNumeric

    'Handles cmdBack.Click
    Private Sub cmdBack_Click(sender As System.Object, e As System.EventArgs) Handles cmdBack.Click
        ' The inner handler clears the answer when saving fails, so the form still navigates back.
        Try
            Try
                'save users answer
                SaveAnswer()
            Catch ex As Exception
                txtAnswer.Text = String.Empty
                Log.WriteLine(ex)
            End Try

            'go to previous form
            o.LoadForm.GuestBackButton(False, Me)
        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub

    'Handles cmdNext.Click
    Private Sub cmdNext_Click(sender As System.Object, e As System.EventArgs) Handles cmdNext.Click
        Try
            'validate
            If Trim(txtAnswer.Text) = "" AndAlso QuestionRequired Then

                'If question answer is mandatory
                ApplySettings(LabelMessages.EnterAnswerBeforeContinuing, lblError, True)

                'set focus
                txtAnswer.Focus()

                'set the answer text box to error

                'Set the TextBox error state
                ApplySettings(TextBoxStates.Error_, txtAnswer)

                'start the timer to remove the error state on the textBox
                timerError.Start()
                Exit Sub
            End If

            'reset answer
            o.CurrentUser.AnsweredTemperature = False
            'if the answer is less than the temp min or bigger than the temp max then cancel the sign in
            If Question.RequiresTemperature Then
                Dim decTemp As Decimal = 0.0
                ' A failed parse and a reading outside
                ' g_MinValidTemperature..g_MaxValidTemperature are both treated as invalid input.
                ' A plausible reading outside g_TemperatureMin..g_TemperatureMax is still accepted
                ' here and then fails screening below.
                If Decimal.TryParse(txtAnswer.Text, decTemp) AndAlso IsTempValid(decTemp) Then
                    'parse

                    'set the answered temperature flag
                    o.CurrentUser.AnsweredTemperature = True

                    'mark screening pass status
                    If String.IsNullOrWhiteSpace(o.CurrentUser.GuestName) AndAlso g_ScreeningPassStatusSysStaff > 0 Then
                        'staff pass
                        o.CurrentUser.StatusSys = g_ScreeningPassStatusSysStaff
                    ElseIf Not String.IsNullOrWhiteSpace(o.CurrentUser.GuestName) AndAlso g_ScreeningPassStatusSysGuest > 0 Then
                        'visitor pass
                        o.CurrentUser.StatusSys = g_ScreeningPassStatusSysGuest
                    End If

                    ' With hidden temperatures the stored answer becomes "1" for a pass. The fail
                    ' branch overwrites it with "0". The range check below uses decTemp, so it
                    ' still sees the real reading.
                    If g_ScreeningHideTemperature Then
                        txtAnswer.Text = "1"
                    End If

                    'temp is within range
                    'check if temp is between temp range for temp failure
                    If decTemp < g_TemperatureMin OrElse decTemp > g_TemperatureMax Then
                        'temp is not within range return ends sign up with fail

                        'mark screening fail status
                        If String.IsNullOrWhiteSpace(o.CurrentUser.GuestName) AndAlso g_ScreeningFailStatusSysStaff > 0 Then
                            'staff fail
                            o.CurrentUser.StatusSys = g_ScreeningFailStatusSysStaff
                        ElseIf Not String.IsNullOrWhiteSpace(o.CurrentUser.GuestName) AndAlso g_ScreeningFailStatusSysGuest > 0 Then
                            'visitor fail
                            o.CurrentUser.StatusSys = g_ScreeningFailStatusSysGuest
                        End If

                        If g_ScreeningHideTemperature Then
                            txtAnswer.Text = "0"
                        End If

                        ' Stays empty when there was a connection interruption or no alert address
                        ' is set, and GuestCancelSignIn then receives an empty string.
                        Dim strFailureMessage As New StringBuilder

                        'If it was not a connection interruption, notify staff about an attempt to sign in with failed screening
                        If Not g_ConnectionInteruption AndAlso Not String.IsNullOrWhiteSpace(g_ScreeningAlertEmail) Then
                            If String.IsNullOrWhiteSpace(o.CurrentUser.GuestName) Then
                                strFailureMessage.AppendLine("A staff member, " & o.CurrentUser.FullName & ", failed the sign in screening")
                                strFailureMessage.AppendLine("<b>Kiosk</b>: <i>" & System.Environment.MachineName & "</i>")         'Kiosk name
                                strFailureMessage.AppendLine("<b>Question</b>: <i>" & lblQuestionText.Text & "</i>")              'Question text
                            ElseIf g_GuestUserTypeOption = UserTypes.Guest Then
                                strFailureMessage.AppendLine("A visitor, " & o.CurrentUser.GuestName & ", failed the sign in screening")
                                strFailureMessage.AppendLine("<b>Kiosk</b>: <i>" & System.Environment.MachineName & "</i>")         'Kiosk name
                                strFailureMessage.AppendLine("<b>Question</b>: <i>" & lblQuestionText.Text & "</i>")                'Question text
                            ElseIf g_GuestUserTypeOption = UserTypes.Patient Then
                                strFailureMessage.AppendLine("A patient, " & o.CurrentUser.GuestName & ", failed the sign in screening.")
                                strFailureMessage.AppendLine("<b>Kiosk</b>: <i>" & System.Environment.MachineName & "</i>")          'Kiosk name
                                strFailureMessage.AppendLine("<b>Question</b>: <i>" & lblQuestionText.Text & "</i>")                 'Question text
                            End If
                            ' With hidden temperatures txtAnswer already holds "0", so the
                            ' direction comes from decTemp. A reading exactly equal to
                            ' g_TemperatureMax does not reach this point.
                            If g_ScreeningHideTemperature Then
                                If decTemp > g_TemperatureMax Then
                                    strFailureMessage.AppendLine("<b>Answer</b>: Temperature was above acceptable range.")
                                Else
                                    strFailureMessage.AppendLine("<b>Answer</b>: Temperature was below acceptable range.")
                                End If
                            ElseIf g_ShowCelsius Then
                                strFailureMessage.AppendLine("<b>Answer</b>: " & txtAnswer.Text & Chr(176) & " C")              'The answer that triggered screening failure
                            Else
                                strFailureMessage.AppendLine("<b>Answer</b>: " & txtAnswer.Text & Chr(176) & " F")              'The answer that triggered screening failure
                            End If
                        End If

                        'save answer
                        SaveAnswer()

                        'Add a screening fail marker (for reports)
                        AddQuestionToAnsweringQuestionsList(-2)

                        'cancels the sign in
                        o.LoadForm.GuestCancelSignIn(Me, o.CurrentUser.Guest, strFailureMessage.ToString())

                        ' Leaves before GuestNextButton, so a failed screening never moves on to
                        ' the next question.
                        Exit Sub
                    Else
                        'temp is within range
                    End If
                Else
                    'Set the error message
                    ApplySettings(LabelMessages.InvalidValue, lblError, True)

                    'set focus
                    txtAnswer.Focus()

                    'Set the TextBox error state
                    ApplySettings(TextBoxStates.Error_, txtAnswer)

                    'start the timer to remove the error state on the textBox
                    timerError.Start()

                    Exit Sub
                End If
            End If

            'save users answer
            SaveAnswer()

            'go to next form
            o.LoadForm.GuestNextButton(Me)
        Catch ex As Exception
            ' Errors are logged and also shown to the user, since this handler ends the question
            ' step.
            Log.WriteLine(ex)
            AdvMessageBox.Show(ex, "Error", HelperLibrary.AdvMessageBoxIcon.Error)
        End Try
    End Sub

#Region "Functions / Subs"
    Private Sub SaveAnswer()
        Dim strValueColumn = "CustomColumnValueToDBType"
        Dim strAnswer As String = Nothing

        ' An empty answer leaves the converted column set to Nothing.
        If Not String.IsNullOrEmpty(txtAnswer.Text) Then
            strAnswer = ConvertCustomColumnValueToDBType(SettingValueTypeSys, txtAnswer.Text, AutoAccountForTimezone)
        End If

        Dim drAnswer = CurrentAnswer
        Dim isExistingAnswer As Boolean = (drAnswer IsNot Nothing)
        If Not isExistingAnswer Then 'An existing answer might reside in the table if the user came back to the last question
            drAnswer = g_GuestQuestionAnswers.NewRow()
        End If

        Dim strTextBoxAnswer As String = If(txtAnswer.Text, "0")
        Dim isTempQuestion As Boolean = Question.RequiresTemperature

        drAnswer("QuestionAnswerSys") = 0
        drAnswer("QuestionSys") = QuestionSys
        drAnswer("GuestLogSys") = 0
        drAnswer("QuestionText") = QuestionText
        drAnswer("Answer") = txtAnswer.Text
        drAnswer(strValueColumn) = strAnswer
        drAnswer("IsSystem") = IsSystemQuestion
        drAnswer("CustomColumnSys") = CustomColumnSys
        drAnswer("MappedColumnName") = MappedColumnName

        ' An existing row is edited in place, so going back and forward keeps one row for the
        ' question.
        If Not isExistingAnswer Then
            g_GuestQuestionAnswers.Rows.Add(drAnswer)
        End If

        'Stop checking for ready for temp flag
        RemoveHandler Me.timerReadyForTemp.Tick, AddressOf RaiseCommErrorMsg
    End Sub
#End Region

    Private Sub frmGuestQuestionNumeric_Activated(sender As Object, e As System.EventArgs) Handles Me.Activated
        Try
            'apply setting to buttons
            ApplySettings(ButtonMessages.GuestNumericFieldBack, cmdBack, True)
            ApplySettings(ButtonMessages.GuestNumericFieldNext, cmdNext, True)

            ApplySettings(TextBoxStates.Default_, txtAnswer)

            txtAnswer.Focus()
        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub

    Private Function IsTempValid(dAnswer As Decimal) As Boolean
        ' Both bounds are inclusive: a reading equal to either limit is valid.
        If dAnswer > g_MaxValidTemperature OrElse dAnswer < g_MinValidTemperature Then
            Return False
        End If

        Return True
    End Function

    Private _readyForTemp As Boolean = False 'time is right when _readyForTemp = true
    Private intDelayCommErrorMsg As Integer = 0
    Private Sub frmGuestQuestionNumeric_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try

            'Has to be set to TRUE to flicker less.
            Me.DoubleBuffered = True

            lblError.Text = String.Empty

            globalClass.ResizeFormControls(Me, 16.0F)

            ApplySettings(CustomControls.NumericPad, keyboardControlNumeric)

            'Apply message to question
            ApplySettings(LabelMessages.VisitorQuestionLabel, lblQuestionText, True)

            'Set timer interval
            timerError.Interval = g_TextBoxErrorTimerInterval

            'Show numeric keyboard
            PanelKeyboard.Visible = True

            'Reserve an area for vertical scroll bar
            Dim width As Integer = SystemInformation.VerticalScrollBarWidth
            ' The padding reserves room for a vertical scroll bar so it does not cover the text.
            tblPanelQuestionText.Padding = New Padding(0, 0, width, 0)
            tblPanelQuestionText.HorizontalScroll.Enabled = False
            tblPanelQuestionText.HorizontalScroll.Visible = False
            ' Height 0 leaves the height unlimited. The width limit makes long questions wrap and
            ' scroll vertically instead of sideways.
            lblQuestionText.MaximumSize = New Size(tblPanelQuestionText.Width - width, 0)
            lblQuestionText.TextAlign = QuestionTextAlignment

            lblQuestionText.Text = InsertNewLine(QuestionText)

            'Retrieve scanned temp info from the current user
            Dim scannedTempInfo As TempDataReceivedEventArgs = o.CurrentUser?.ScannedTemperatureInfo

            'This check is to verify if the loading is caused by the temperature scan or not.
            If Question.RequiresTemperature Then
                Log.WriteLine("Temperature Question Loaded")

                ' Reset on every load; the first tick of timerReadyForTemp, one second later, sets
                ' it again.
                _readyForTemp = False
                timerReadyForTemp.Start()
                'Let reference to this quesion form be shared with temp scanner module
                GuestQuestionTemperatureForm = Me
            End If

            'If not loading the form before scanning temp (Get the answer in the DB or use defalt answer if any) 
            If (Not Question.RequiresTemperature) OrElse scannedTempInfo Is Nothing Then
                ' A stored or default answer is used only when the form was not opened with a
                ' scanned reading.
                Dim drAnswer = CurrentAnswer
                If drAnswer IsNot Nothing AndAlso Not IsDBNull(drAnswer("Answer")) Then
                    txtAnswer.Text = Convert.ToString(drAnswer("Answer"))
                    txtAnswer.SelectionStart = txtAnswer.Text.Length
                End If

                ' The default only fills an empty box, so an answer kept from going back takes
                ' priority.
                If String.IsNullOrEmpty(txtAnswer.Text) AndAlso Not String.IsNullOrEmpty(DefaultValue) Then
                    txtAnswer.Text = DefaultValue
                End If
            End If

            If Question.RequiresTemperature Then
                ' Without manual entry the keypad is hidden and the box disabled, so only the
                ' scanner can supply a value. The communication check is attached only in this
                ' case.
                If Not g_AllowManualTempEntry Then
                    PanelKeyboard.Visible = False
                    txtAnswer.Enabled = False 'To ban from typing values in a keyboard

                    'Instruct to check a minute and raise a flash msg for expired temp info, connection interruption or not
                    AddHandler Me.timerReadyForTemp.Tick, AddressOf RaiseCommErrorMsg
                End If

                If scannedTempInfo IsNot Nothing Then
                    ' A scan already held by the user is applied straight away, which also submits
                    ' the answer.
                    SetTemperature(If(g_ShowCelsius, scannedTempInfo.Celsius, scannedTempInfo.Fahrenheit))
                End If
            End If


            txtAnswer.Focus()
        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub

#Region "Keyboard"
    'Handles keyboardControlNumeric.KeyboardKeyClick
    Private Sub keyboardControlNumeric_KeyboardKeyClick(sender As Object, e As KeyboardEventArgs) Handles keyboardControlNumeric.KeyboardKeyClick
        Try
            ' Disabled keys are ignored; the decimal key is disabled unless the setting type is
            ' Float.
            If e.KeyboardKey Is Nothing OrElse Not e.KeyboardKey.Enabled Then
                Exit Sub
            End If

            If String.Compare(e.KeyboardKey.Value, "Clear", True) = 0 Then
                txtAnswer.ResetText()
                Exit Sub
            End If

            ' A sign key removes any existing signs and puts the pressed sign in front, e.g. "-12"
            ' followed by "+" gives "+12".
            If String.Compare(e.KeyboardKey.Value, "+", True) = 0 OrElse String.Compare(e.KeyboardKey.Value, "-", True) = 0 Then
                'handle negative sign correctly

                Dim updatedValue As String = txtAnswer.Text
                Dim originalValue As String = txtAnswer.Text
                Dim updatedSelctionStart As Object = txtAnswer.SelectionStart

                'remove all - signs
                updatedValue = updatedValue.Replace("-", String.Empty)

                'remove all + signs
                updatedValue = updatedValue.Replace("+", String.Empty)

                updatedValue = e.KeyboardKey.Value & updatedValue

                If txtAnswer.Text <> updatedValue Then
                    txtAnswer.Text = updatedValue

                    ' The caret moves right only when a sign was added rather than swapped, e.g.
                    ' "12" with the caret at 2 becomes "-12" with the caret at 3.
                    If updatedValue.Length = originalValue.Length + 1 Then
                        updatedSelctionStart += 1
                    End If

                    ' Keeps the caret within the new text length.
                    If updatedSelctionStart > txtAnswer.Text.Length Then
                        updatedSelctionStart = txtAnswer.Text.Length
                    End If

                    If updatedSelctionStart <> txtAnswer.SelectionStart Then
                        txtAnswer.SelectionStart = updatedSelctionStart
                    End If
                End If

                Exit Sub
            End If

            'patch for .net
            If String.Compare(e.KeyboardKey.Value, ".", True) = 0 Then
                'multiple . are not allowed
                'Exclude used decimal key, allow digits or clear button tap
                If txtAnswer.Text.Contains(".") Then
                    ' A second decimal point is ignored.
                    Exit Sub
                End If
            End If
            'end patch

            If Not txtAnswer.Focused Then
                ' SendKeys types into the focused control, so the box must have focus first.
                txtAnswer.Focus()
            End If

            If Not String.IsNullOrEmpty(e.KeyboardKey.Value) Then
                SendKeys.Send(e.KeyboardKey.Value)
            ElseIf Not String.IsNullOrEmpty(e.KeyboardKey.Text) Then
                SendKeys.Send(e.KeyboardKey.Text)
            End If
        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub

    'Handles keyboardControlNumeric.PaintKeyboardKey
    Private Sub keyboardControlNumeric_PaintKeyboardKey(sender As Object, e As KeyboardEventArgs) Handles keyboardControlNumeric.PaintKeyboardKey
        Try
            If e.KeyboardKey Is Nothing Then
                Exit Sub
            End If

            'patch for .net
            If String.Compare(e.KeyboardKey.Value, ".", True) = 0 Then
                ' The decimal key is usable only for Float questions, which keeps integer answers
                ' free of a point.
                If Me.SettingValueType = SettingValueTypes.Float Then
                    e.KeyboardKey.Enabled = True 'enable decimal button
                Else
                    e.KeyboardKey.Enabled = False ' disable decimal button
                End If
            End If
            'end patch

        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub
#End Region

#Region "Textbox"
    Private Sub txtAnswer_TextChanged(sender As Object, e As EventArgs) Handles txtAnswer.TextChanged
        Try
            ResetTimer()
        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub

    Private Sub txtAnswer_Enter(sender As Object, e As EventArgs) Handles txtAnswer.Enter
        'Set the TextBox active state
        ApplySettings(TextBoxStates.Active, txtAnswer)
    End Sub

    Private Sub txtAnswer_Leave(sender As Object, e As EventArgs) Handles txtAnswer.Leave
        'Remove the TextBox active state
        ApplySettings(TextBoxStates.Default_, txtAnswer)
    End Sub
#End Region

#Region "Error Timer"
    Private Sub timerError_Tick(sender As Object, e As EventArgs) Handles timerError.Tick
        ' One-shot: stopping here means the error styling is cleared once, after
        ' g_TextBoxErrorTimerInterval.
        timerError.Stop()

        If txtAnswer.Focused Then
            'Set the TextBox active state
            ApplySettings(TextBoxStates.Active, txtAnswer)
        Else
            'Remove the TextBox active state
            ApplySettings(TextBoxStates.Default_, txtAnswer)
        End If
    End Sub
#End Region

    'Handles txtAnswer.KeyPress
    Private Sub txtAnswer_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txtAnswer.KeyPress
        Try
            'if Enter was pressed
            If e.KeyChar = ControlChars.Cr Then
                ' Enter submits the same way as the Next button.
                cmdNext_Click(sender, e)
            End If
        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub

    Public Sub SetTemperature(temp As Double)
        ' Scanner data can arrive on another thread. The call is re-posted to the UI thread only
        ' while the form still has a live handle.
        If Me.InvokeRequired AndAlso Not Me.IsDisposed AndAlso Me.IsHandleCreated Then
            Me.BeginInvoke(New Action(Of Double)(AddressOf SetTemperature), {temp})
        Else
            ' A zero reading is treated as bad scan data. ScannedTemperatureInfo is left set in
            ' this case.
            If temp = 0 Then
                ApplySettings(LabelMessages.InvalidTempDataReceived, lblError, True)

                txtAnswer.Focus()
                'Set the TextBox error state
                ApplySettings(TextBoxStates.Error_, txtAnswer)
                timerError.Start()
                Exit Sub
            End If
            ' Keeps at most two decimals, e.g. 36.456 gives "36.46" and 98.60 gives "98.6".
            txtAnswer.Text = temp.ToString("#.##")
            ' Cleared so that reloading this form does not apply the same scan a second time.
            o.CurrentUser.ScannedTemperatureInfo = Nothing

            ' Submits as if Next had been pressed, so validation and screening run at once.
            cmdNext_Click(Nothing, New System.EventArgs)
        End If
    End Sub
    Private Sub frmGuestQuestionNumeric_Closing(sender As Object, e As CancelEventArgs) Handles Me.Closing
    End Sub

    Private Sub timerReadyForTemp_Tick(sender As Object, e As EventArgs) Handles timerReadyForTemp.Tick
        _readyForTemp = True
    End Sub
    Private Sub RaiseCommErrorMsg(sender As Object, e As EventArgs)
        ' Ticks arrive about once per second, from the 1000 ms interval. With
        ' g_GuestQuestionTimeout = 60 the limit is Floor(52.8) = 52: ticks 1 to 52 only count, the
        ' 53rd runs the check, and the counter then restarts.
        If intDelayCommErrorMsg < Math.Floor(g_GuestQuestionTimeout * 0.88) Then
            intDelayCommErrorMsg += 1
            Return
        End If
        ' Shows the disconnected message once the last scanner contact is older than
        ' g_TempScannerShowCommErrorMsgAfter_Minutes.
        If dtLastTempScannerCommunication < DateTime.Now.AddMinutes(g_TempScannerShowCommErrorMsgAfter_Minutes * -1) Then
            ApplySettings(ElreVex.GlobalMessages.LabelMessages.ErrorTempScannerDisconnected, lblError, True)
            ' When the last contact is not later than today's midnight, the last-connected part is
            ' stripped from the message and the box is set to its error state.
            If dtLastTempScannerCommunication <= DateTime.Today Then
                lblError.Text = lblError.Text.Replace(dtLastTempScannerCommunication.ToString(), "")
                lblError.Text = lblError.Text.Replace(". Last connected: ", "")
                ElreVex.GlobalMessages.ApplySettings(ElreVex.GlobalMessages.TextBoxStates.Error_, txtAnswer)
                ' The designer places lblError above the form (Top = -25), so it is moved to the
                ' vertical centre before it can be seen.
                If lblError.Top < 0 Then lblError.Top = (g_ScreenHeight - lblError.Height) / 2
                If lblError.Left < 0 Then lblError.Left = (g_ScreenWidth - lblError.Width) / 2
            End If
        End If

        intDelayCommErrorMsg = 0
    End Sub
End Class
