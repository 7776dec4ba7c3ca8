' Collects a guest's street address, city, state and zip on a touch-screen form, where an
' on-screen keyboard types into whichever of the four text boxes last had focus. Next accepts
' either all four fields blank or all four filled; a partly filled address highlights the first
' empty box and shows a message until timerError restores its style. Both Back and Next first
' store the answer by joining the four values with "$%" into the current user's condensed address
' and writing it to a row of Main.g_GuestQuestionAnswers. The Load handler splits that same string
' to refill the boxes when the form opens again, and navigation is handed to Main.o.LoadForm.
Imports HelperLibrary.Keyboard
Public Class frmGuestAddress
    Dim strCurrentCompany As String = ""
    Dim dtLastSearch As DateTime = Now
    Dim blnSearching As Boolean = False
    Dim blnShiftOn As Boolean = False
    ''' <summary>
    ''' Text box that on-screen keyboard keys are sent to, set whenever one of the four boxes gains
    ''' focus.
    ''' </summary>
    Dim keyboardFocus As TextBox
    ''' <summary>
    ''' Box last flagged with an error style, so the timer tick knows which box to restore.
    ''' </summary>
    Dim timeoutFocus As TextBox
    Private Sub cmdBack_Click(sender As Object, e As EventArgs) Handles cmdBack.Click
        Try
            ' Back saves without validation, so a partly filled address is still kept for when the
            ' guest returns.
            SaveAnswerInMemory()

            Main.o.LoadForm.GuestBackButton(False, Me)
            GuestCompanyForm = Nothing
        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub

    Private Sub cmdNext_Click(sender As Object, e As EventArgs) Handles cmdNext.Click
        Try
            ' When all four fields are blank the validation is skipped and the joined, mostly
            ' empty string is still saved below.
            If (txtAddress.Text.Trim = "" And
            txtCity.Text.Trim = "" And
            txtState.Text.Trim = "" And
            txtZip.Text.Trim = "") Then
            Else
                ' Fields are checked in screen order and only the first empty one is flagged; Exit
                ' Sub leaves before saving or navigating.
                If String.IsNullOrWhiteSpace(txtAddress.Text) Then
                    GlobalMessages.ApplySettings(GlobalMessages.TextBoxStates.Error_, txtAddress)
                    GlobalMessages.ApplySettings(GlobalMessages.LabelMessages.EnterAddress, lblError, True)
                    timeoutFocus = txtAddress
                    timerError.Start()
                    Exit Sub
                End If
                If String.IsNullOrWhiteSpace(txtCity.Text) Then
                    GlobalMessages.ApplySettings(GlobalMessages.TextBoxStates.Error_, txtCity)
                    GlobalMessages.ApplySettings(GlobalMessages.LabelMessages.EnterCity, lblError, True)
                    timeoutFocus = txtCity
                    timerError.Start()
                    Exit Sub
                End If
                If String.IsNullOrWhiteSpace(txtState.Text) Then
                    GlobalMessages.ApplySettings(GlobalMessages.TextBoxStates.Error_, txtState)
                    GlobalMessages.ApplySettings(GlobalMessages.LabelMessages.EnterState, lblError, True)
                    timeoutFocus = txtState
                    timerError.Start()
                    Exit Sub
                End If
                If String.IsNullOrWhiteSpace(txtZip.Text) Then
                    GlobalMessages.ApplySettings(GlobalMessages.TextBoxStates.Error_, txtZip)
                    GlobalMessages.ApplySettings(GlobalMessages.LabelMessages.EnterZip, lblError, True)
                    timeoutFocus = txtZip
                    timerError.Start()
                    Exit Sub
                End If
            End If

            SaveAnswerInMemory()

            Main.o.LoadForm.GuestNextButton(Me)
            GuestCompanyForm = Nothing
        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub
    ''' <summary>
    ''' Reuses the existing answer row when there is one, otherwise builds a new row; either way the
    ''' same columns are overwritten with the current values.
    ''' </summary>
    Private Sub SaveAnswerInMemory()
        ' Proper-cases the address box itself so the text shown matches what is stored.
        txtAddress.Text = Main.o.Functions.FormatProperCase(txtAddress.Text)
        ' The "$%" separator must match the Split in the Load handler, which reads exactly four
        ' parts back by position.
        Dim strAddress As String = txtAddress.Text + "$%" + txtCity.Text + "$%" + txtState.Text + "$%" + txtZip.Text
        strAddress = Main.o.Functions.FormatProperCase(strAddress)
        Main.o.CurrentUser.GuestAddressCondensed = strAddress

        Dim dr = CurrentAnswer
        Dim drIsNothing As Boolean = dr Is Nothing
        If dr Is Nothing Then dr = Main.g_GuestQuestionAnswers.NewRow()

        dr("QuestionAnswerSys") = 0
        dr("QuestionSys") = QuestionSys
        dr("GuestLogSys") = 0
        dr("QuestionText") = QuestionText
        dr("Answer") = Main.o.CurrentUser.GuestAddressCondensed
        dr("IsSystem") = IsSystemQuestion
        dr("CustomColumnSys") = CustomColumnSys
        dr("MappedColumnName") = MappedColumnName

        ' An existing row already belongs to the table, and adding it a second time would make
        ' Rows.Add throw, so only a new row is added.
        If Not drIsNothing Then Exit Sub
        Main.g_GuestQuestionAnswers.Rows.Add(dr)
    End Sub

    ''' <summary>
    ''' Runs on every activation, so styles, captions and the focus on the address box are reapplied
    ''' each time the form comes back to the front.
    ''' </summary>
    Private Sub frmGuestAdress_Activated(sender As Object, e As EventArgs) Handles Me.Activated
        Try
            GlobalMessages.ApplySettings(GlobalMessages.ButtonMessages.GuestCompanyBack, cmdBack, True)
            GlobalMessages.ApplySettings(GlobalMessages.ButtonMessages.GuestCompanyNext, cmdNext, True)
            GlobalMessages.ApplySettings(GlobalMessages.TextBoxStates.Default_, txtAddress)
            GlobalMessages.ApplySettings(GlobalMessages.TextBoxStates.Default_, txtCity)
            GlobalMessages.ApplySettings(GlobalMessages.TextBoxStates.Default_, txtState)
            GlobalMessages.ApplySettings(GlobalMessages.TextBoxStates.Default_, txtZip)
            GlobalMessages.ApplySettings(GlobalMessages.CustomControls.Keyboard, keyboardControl)
            GlobalMessages.ApplySettings(GlobalMessages.LabelMessages.Address, lblAddress, True)
            GlobalMessages.ApplySettings(GlobalMessages.LabelMessages.City, lblCity, True)
            GlobalMessages.ApplySettings(GlobalMessages.LabelMessages.State, lblState, True)
            GlobalMessages.ApplySettings(GlobalMessages.LabelMessages.Zip, lblZipCode, True)

            txtAddress.Focus()
        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub


    ''' <summary>
    ''' Keeps the last focused box so keyboard clicks, which may move focus to the keyboard control,
    ''' can be sent back to it.
    ''' </summary>
    Private Sub txtGeneral_GotFocus(sender As Object, e As EventArgs) Handles txtAddress.GotFocus, txtCity.GotFocus, txtState.GotFocus, txtZip.GotFocus
        keyboardFocus = CType(sender, TextBox)
    End Sub

    Private Sub frmGuestCompany_Load(sender As Object, e As EventArgs) Handles Me.Load
        Try
            Log.WriteLine("Loading GuestCompany Form")

            ' Sets how long an error highlight stays before timerError_Tick resets it.
            timerError.Interval = g_TextBoxErrorTimerInterval

            lblError.Text = String.Empty
            globalClass.ResizeFormControls(Me, 16)

            ' Right padding the width of a vertical scroll bar, plus a label maximum width reduced
            ' by the same amount, keeps long question text wrapping inside the panel without a
            ' horizontal scroll bar; a maximum height of 0 leaves the height unlimited.
            Dim width As Integer = SystemInformation.VerticalScrollBarWidth
            tblPanelQuestionText.Padding = New Padding(0, 0, width, 0)
            tblPanelQuestionText.HorizontalScroll.Enabled = False
            tblPanelQuestionText.HorizontalScroll.Visible = False
            lblAddressQuestion.MaximumSize = New Size(tblPanelQuestionText.Width - width, 0)
            lblAddressQuestion.TextAlign = QuestionTextAlignment
            ' A custom question text replaces the default address prompt and uses the
            ' visitor-question label style.
            If Not String.IsNullOrEmpty(QuestionText) Then
                ApplySettings(LabelMessages.VisitorQuestionLabel, lblAddressQuestion, True)
                lblAddressQuestion.Text = QuestionText
            Else
                ApplySettings(LabelMessages.AddressQuestion, lblAddressQuestion, True)
            End If

            If Not String.IsNullOrEmpty(Main.o.CurrentUser.GuestAddressCondensed) Then
                ' Parts come back in the order written by SaveAnswerInMemory: address, city,
                ' state, zip.
                Dim spaddr As String() = Split(Main.o.CurrentUser.GuestAddressCondensed, "$%")
                txtAddress.Text = spaddr(0)
                txtCity.Text = spaddr(1)
                txtState.Text = spaddr(2)
                ' A nine-character zip is shown with a dash after the fifth character, e.g.
                ' "123456789" becomes "12345-6789"; any other length is shown unchanged.
                If (spaddr(3).Length = 9) Then
                    txtZip.Text = spaddr(3).Substring(0, 5) + "-" + spaddr(3).Substring(5)
                Else
                    txtZip.Text = spaddr(3)
                End If
            End If

            txtAddress.Focus()

            ResizePanel()
            panelKeyBoard.Visible = True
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
    Private Sub txtCompanyName_LostFocus(sender As Object, e As EventArgs)
        Try
            txtAddress.Text = Main.o.Functions.FormatProperCase(txtAddress.Text)
            txtAddress.Select(txtAddress.Text.Length, 0)
        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub

    Private Sub txtGeneral_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtAddress.KeyPress, txtCity.KeyPress, txtState.KeyPress, txtZip.KeyPress
        Try
            ' Pressing Enter in any box acts like the Next button, so the same validation and save
            ' run.
            If e.KeyChar = Microsoft.VisualBasic.ChrW(Keys.Enter) Then
                Call cmdNext_Click(sender, e)
            End If
        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub

    Private Sub txtGeneral_Leave(sender As Object, e As EventArgs) Handles txtAddress.Leave, txtCity.Leave, txtState.Leave, txtZip.Leave
        ' Leave and Enter switch a box between its default and active styles, which also clears an
        ' error style once the guest moves on.
        ApplySettings(TextBoxStates.Default_, CType(sender, TextBox))
    End Sub

    Private Sub txtGeneral_Enter(sender As Object, e As EventArgs) Handles txtAddress.Enter, txtCity.Enter, txtState.Enter, txtZip.Enter
        ApplySettings(TextBoxStates.Active, CType(sender, TextBox))
    End Sub

    Private Sub timerError_Tick(sender As Object, e As EventArgs) Handles timerError.Tick
        ' Stopping first makes the timer fire once per error; the box gets the active style if it
        ' still has focus, otherwise the default style.
        timerError.Stop()
        If timeoutFocus.Focused Then
            ApplySettings(TextBoxStates.Active, timeoutFocus)
        Else
            ApplySettings(TextBoxStates.Default_, timeoutFocus)
        End If
    End Sub


    Private Sub keyboardControl_KeyboardKeyClick(sender As Object, e As KeyboardEventArgs) Handles keyboardControl.KeyboardKeyClick
        Try

            ' Disabled keys and anything other than a regular key are ignored here.
            If e.KeyboardKey Is Nothing OrElse Not e.KeyboardKey.Enabled OrElse e.KeyboardKey.KeyType <> KeyboardControl.AdvancedKeyType.RegularKey Then
                Exit Sub
            End If
            ' SendKeys types into whichever control has focus, so focus is returned to the tracked
            ' box first, or given to the address box when no box has been focused yet.
            If (keyboardFocus IsNot Nothing AndAlso Not keyboardFocus.Focused) Then
                keyboardFocus.Focus()
            ElseIf (keyboardFocus Is Nothing) Then
                txtAddress.Focus()
            End If
            ' A key whose value is "Clear" (compared case-insensitively) empties the box instead
            ' of typing.
            If String.Compare(e.KeyboardKey.Value, "Clear", True) = 0 Then
                keyboardFocus.ResetText()
            ElseIf (keyboardControl.IsShiftPressed OrElse keyboardControl.IsCapsLockPressed) Then
                If (Not String.IsNullOrEmpty(e.KeyboardKey.UpperValue)) Then
                    SendKeys.Send(e.KeyboardKey.UpperValue)
                ElseIf (Not String.IsNullOrEmpty(e.KeyboardKey.UpperText)) Then
                    SendKeys.Send(e.KeyboardKey.UpperText)
                End If
            Else
                If (Not String.IsNullOrEmpty(e.KeyboardKey.Value)) Then
                    SendKeys.Send(e.KeyboardKey.Value)
                ElseIf (Not String.IsNullOrEmpty(e.KeyboardKey.Text)) Then
                    SendKeys.Send(e.KeyboardKey.Text)
                End If
            End If
        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub
End Class
