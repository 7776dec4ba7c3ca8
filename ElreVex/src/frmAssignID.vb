Imports DAEIOBoard
Imports HelperLibrary

''' <summary>
''' Visitor ID question (the UserID mapped column): the visitor types an ID or presents a badge,
''' whose ID the main screen writes into txtUserID and passes on through IDChange.
''' </summary>
Public Class frmAssignID

    ''' <summary>
    ''' The answer is stored before going back, so the typed ID is still there if the visitor
    ''' returns to this question; the inner Try lets the visitor go back even when that save throws.
    ''' </summary>
    Private Sub cmdBack_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdBack.Click
        Try
            Try
                SaveAnswerInMemory()
            Catch ex As Exception
                'Error on this page can still allow the user to click the back button
                Log.WriteLine(ex)
            End Try

            o.LoadForm.GuestBackButton(False, Me)
            ' The shared form reference is cleared only after control has been handed back, so it
            ' no longer points at a form that has left the flow.
            AssignIDForm = Nothing
        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub

    Private Sub cmdNext_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdNext.Click
        Try
            ' Only a blank required answer stops the visitor. An optional question with an empty
            ' box goes on and saves an empty answer.
            If Trim(txtUserID.Text) = "" AndAlso QuestionRequired Then
                txtUserID.Focus()
                GlobalMessages.ApplySettings(GlobalMessages.TextBoxStates.Error_, txtUserID)
                ' The timer is one-shot: its Tick later takes the box out of the error look that
                ' was just applied.
                timerError.Start()
                GlobalMessages.ApplySettings(GlobalMessages.LabelMessages.EnterAnswerBeforeContinuing, lblError, True)
                Exit Sub
            End If

            SaveAnswerInMemory()

            o.LoadForm.GuestNextButton(Me)
            AssignIDForm = Nothing
        Catch ex As Exception
            Log.WriteLine(ex)
            AdvMessageBox.Show(ex, "Error", AdvMessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Takes the ID now in txtUserID as the visitor's new ID.
    ''' </summary>
    Public Sub IDChange()
        Try
            ' A blank box leaves the visitor's current ID untouched. Any non-blank text replaces
            ' it and marks it as changed.
            If Trim(txtUserID.Text) <> "" Then
                o.CurrentUser.UserID = Trim(txtUserID.Text)
                o.CurrentUser.UserIdChanged = True
                GlobalMessages.ApplySettings(GlobalMessages.LabelMessages.PleaseClickAssignBadgeToAssignBadge, lblError, True)
            End If
            txtUserID.Focus()
            ' The caret goes to the end of the text, so typing carries on after the ID that was
            ' just filled in.
            txtUserID.Select(txtUserID.Text.Length, 0)
        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub

    Private Sub SaveAnswerInMemory()
        Dim row As DataRow

        ' Both sides are trimmed and a Nothing UserID counts as "", so only a real difference sets
        ' UserIdChanged. For example, UserID "1234" with " 1234 " in the box counts as no change.
        If Trim(txtUserID.Text) <> Trim(If(o.CurrentUser.UserID, "")) Then
            o.CurrentUser.UserID = Trim(txtUserID.Text)
            o.CurrentUser.UserIdChanged = True
        End If

        ' The typed value is converted to the database type of the question's setting type, and
        ' the untrimmed text is stored as the answer.
        Dim dbTypeAnswer As Object = ConvertCustomColumnValueToDBType(SettingValueTypeSys, txtUserID.Text, AutoAccountForTimezone)

        ' An answer row that already exists is updated in place. Going back and forward again
        ' therefore never adds a second row for this question.
        row = CurrentAnswer
        Dim blnExistingAnswer As Boolean = Not (row Is Nothing)
        If blnExistingAnswer = False Then
            row = g_GuestQuestionAnswers.NewRow
        End If

        row("QuestionAnswerSys") = 0
        row("QuestionSys") = QuestionSys
        ' QuestionAnswerSys is also 0 here, so every row keeps the same placeholder keys until the
        ' answers are saved.
        row("GuestLogSys") = 0      'Will be set when the data is actually saved.
        row("QuestionText") = QuestionText
        row("Answer") = txtUserID.Text
        row("CustomColumnValueToDBType") = dbTypeAnswer
        row("IsSystem") = IsSystemQuestion
        row("CustomColumnSys") = CustomColumnSys
        row("MappedColumnName") = MappedColumnName

        ' Only a newly created row is added to the table; an existing row is already in it.
        If blnExistingAnswer = False Then
            g_GuestQuestionAnswers.Rows.Add(row)
        End If
    End Sub

    Private Sub frmAssignID_Activated(sender As Object, e As EventArgs) Handles Me.Activated
        Try
            ' Button and text box texts and states are applied again each time the form becomes
            ' active, not only on load.
            GlobalMessages.ApplySettings(GlobalMessages.ButtonMessages.GuestAssignIDBack, cmdBack, True)
            GlobalMessages.ApplySettings(GlobalMessages.ButtonMessages.GuestAssignIDNext, cmdNext, True)

            GlobalMessages.ApplySettings(GlobalMessages.TextBoxStates.Default_, txtUserID)
            GlobalMessages.ApplySettings(GlobalMessages.CustomControls.Keyboard, keyboardControl)

            txtUserID.Focus()
        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub

    Private Sub frmAssignID_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            Me.DoubleBuffered = True

            Log.WriteLine("Loading Assign ID Form")

            globalClass.ResizeFormControls(Me, 16.0!)

            GlobalMessages.ApplySettings(GlobalMessages.LabelMessages.VisitorQuestionLabel, lblQuestionText, True)

            ' The right padding makes room for the vertical scroll bar, and the horizontal bar is
            ' turned off so a long question only scrolls down.
            Dim scrollBarWidth As Integer = SystemInformation.VerticalScrollBarWidth
            tblPanelQuestionText.Padding = New Padding(0, 0, scrollBarWidth, 0)
            tblPanelQuestionText.HorizontalScroll.Enabled = False
            tblPanelQuestionText.HorizontalScroll.Visible = False
            ' A maximum height of 0 leaves the height free while capping the width, so the
            ' question text wraps and grows downward.
            lblQuestionText.MaximumSize = New Size(tblPanelQuestionText.Width - scrollBarWidth, 0)
            lblQuestionText.TextAlign = QuestionTextAlignment

            ' With no question text, a default prompt says the user ID is optional.
            If Not String.IsNullOrEmpty(QuestionText) Then
                lblQuestionText.Text = InsertNewLine(QuestionText)
            Else
                GlobalMessages.ApplySettings(GlobalMessages.LabelMessages.EnterTheDesiredUserIDBelowOptional, lblQuestionText, True)
            End If

            timerError.Interval = g_TextBoxErrorTimerInterval

            ' Keeps the UserID populated from the previous entry.
            GlobalMessages.ApplySettings(GlobalMessages.LabelMessages.PleasePresentYourBadgeToTheReader, lblError, True)
            ' The box opens with the visitor's current ID, so an ID from an earlier pass or badge
            ' read is shown again.
            txtUserID.Text = o.CurrentUser.UserID

            ' The keyboard panel spans the form's width with a 5-pixel margin on each side.
            panelKeyBoard.Width = Me.Width - 10
            panelKeyBoard.Left = 5
            panelKeyBoard.Visible = True

            o.LoadForm.MainBackground(Me)

            txtUserID.Focus()
        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub

    Private Sub txtUserID_KeyUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtUserID.KeyUp
        ' Each key restarts the base form's inactivity timer.
        MyBase.ResetTimer()
    End Sub

    Private Sub txtUserID_Leave(sender As Object, e As EventArgs) Handles txtUserID.Leave
        GlobalMessages.ApplySettings(GlobalMessages.TextBoxStates.Default_, txtUserID)
    End Sub

    Private Sub txtUserID_Enter(sender As Object, e As EventArgs) Handles txtUserID.Enter
        GlobalMessages.ApplySettings(GlobalMessages.TextBoxStates.Active, txtUserID)
    End Sub

    Private Sub timerError_Tick(sender As Object, e As EventArgs) Handles timerError.Tick
        timerError.Stop()
        ' The box returns to Active if it still has focus, else to Default, ending the error look
        ' set by cmdNext.
        If Me.txtUserID.Focused Then
            GlobalMessages.ApplySettings(GlobalMessages.TextBoxStates.Active, txtUserID)
        Else
            GlobalMessages.ApplySettings(GlobalMessages.TextBoxStates.Default_, txtUserID)
        End If
    End Sub

    Private Sub keyboardControl_KeyboardKeyClick(ByVal sender As System.Object, ByVal e As HelperLibrary.Keyboard.KeyboardEventArgs) Handles keyboardControl.KeyboardKeyClick
        Try
            ' Empty, disabled and non-Normal keys are ignored.
            If e.KeyboardKey Is Nothing OrElse Not e.KeyboardKey.Enabled OrElse e.KeyboardKey.KeyType <> HelperLibrary.Keyboard.KeyboardControl.AdvancedKeyType.Normal Then
                Return
            End If

            ' Focus comes back to the box first, because the keystrokes are sent to the focused
            ' control.
            If Not txtUserID.Focused Then txtUserID.Focus()
            ' A key whose value is "Clear", compared without regard to case, empties the box
            ' instead of typing the word.
            If String.Compare(e.KeyboardKey.Value, "Clear", True) = 0 Then
                txtUserID.ResetText()
            Else
                HelperLibrary.Keyboard.HelperMethods.SendKeyStrokes(keyboardControl, e.KeyboardKey)
            End If
        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub

End Class
