' Collects a guest's street address, city, state and zip on a form that types through an on-screen
' keyboard. On load it fills the four boxes from a condensed string on the current user, split on
' "$%", and adds a hyphen to a nine-character zip. Next checks that the fields are all filled or
' all blank, flagging the first empty one with an error style that a timer later clears; Back
' skips this check. Both buttons save the joined string to the user and to the shared answer
' table, then pass navigation to the form loader.
Imports System.Drawing
Imports System.Windows.Forms

Public Class frmGuestAddress

    Dim strCurrentCompany As String = ""
    Dim dtLastSearch As DateTime = Now()
    Dim blnSearching As Boolean = False

    Dim blnShiftOn As Boolean = False

    ''' <summary>
    ''' Last text box that got focus; on-screen key presses are routed back to it.
    ''' </summary>
    Private keyboardFocus As TextBox
    ''' <summary>
    ''' Box flagged by validation, set before timerError starts so the tick handler knows which
    ''' style to restore.
    ''' </summary>
    Private timeoutFocus As TextBox

    Private Sub cmdBack_Click(sender As Object, e As EventArgs) Handles cmdBack.Click
        Try
            SaveAnswerInMemory()
            Main.o.LoadForm.GuestBackButton(False, Me)
            GuestCompanyForm = Nothing
        Catch ex As Exception
            Main.Log.WriteLine(ex)
        End Try
    End Sub

    Private Sub cmdNext_Click(sender As Object, e As EventArgs) Handles cmdNext.Click
        Try
            ' The fields are optional as a group: all blank goes straight to saving. Once any
            ' field has text, the first blank one in address, city, state, zip order is flagged
            ' and nothing is saved. For example, only "Austin" in city flags the address box.
            If txtAddress.Text.Trim <> "" Or txtCity.Text.Trim <> "" Or txtState.Text.Trim <> "" Or txtZip.Text.Trim <> "" Then
                If String.IsNullOrWhiteSpace(txtAddress.Text) Then
                    ApplySettings(TextBoxStates.Error_, txtAddress)
                    ApplySettings(LabelMessages.EnterAddress, lblError, True)
                    timeoutFocus = txtAddress
                    timerError.Start()
                    Exit Sub
                ElseIf String.IsNullOrWhiteSpace(txtCity.Text) Then
                    ApplySettings(TextBoxStates.Error_, txtCity)
                    ApplySettings(LabelMessages.EnterCity, lblError, True)
                    timeoutFocus = txtCity
                    timerError.Start()
                    Exit Sub
                ElseIf String.IsNullOrWhiteSpace(txtState.Text) Then
                    ApplySettings(TextBoxStates.Error_, txtState)
                    ApplySettings(LabelMessages.EnterState, lblError, True)
                    timeoutFocus = txtState
                    timerError.Start()
                    Exit Sub
                ElseIf String.IsNullOrWhiteSpace(txtZip.Text) Then
                    ApplySettings(TextBoxStates.Error_, txtZip)
                    ApplySettings(LabelMessages.EnterZip, lblError, True)
                    timeoutFocus = txtZip
                    timerError.Start()
                    Exit Sub
                End If
            End If
            SaveAnswerInMemory()
            Main.o.LoadForm.GuestNextButton(Me)
            GuestCompanyForm = Nothing
        Catch ex As Exception
            Main.Log.WriteLine(ex)
        End Try
    End Sub

    Private Sub SaveAnswerInMemory()
        ' Proper-casing the box first makes the visible text match what is stored; the whole
        ' joined string is proper-cased again below.
        txtAddress.Text = o.Functions.FormatProperCase(txtAddress.Text)

        ' Load splits on this same separator and reads positions 0 to 3, so the field order here
        ' must match it.
        Dim strGuestAddress As String = txtAddress.Text & "$%" & txtCity.Text & "$%" & txtState.Text & "$%" & txtZip.Text
        strGuestAddress = o.Functions.FormatProperCase(strGuestAddress)
        o.CurrentUser.GuestAddressCondensed = strGuestAddress

        ' Reusing the current answer row lets repeated Back/Next saves update one row instead of
        ' adding duplicates; a new row is added to the table only after all its columns are set.
        Dim dr = CurrentAnswer
        Dim rowExists As Boolean = (dr IsNot Nothing)
        If dr Is Nothing Then dr = g_GuestQuestionAnswers.NewRow

        dr("QuestionAnswerSys") = 0
        dr("QuestionSys") = QuestionSys
        dr("GuestLogSys") = 0
        dr("QuestionText") = QuestionText
        dr("Answer") = Main.o.CurrentUser.GuestAddressCondensed
        dr("IsSystem") = IsSystemQuestion
        dr("CustomColumnSys") = CustomColumnSys
        dr("MappedColumnName") = MappedColumnName
        If Not rowExists Then g_GuestQuestionAnswers.Rows.Add(dr)
    End Sub

    ''' <summary>
    ''' Activated runs each time the form comes to the front, so styles, captions and focus are
    ''' re-applied on every return to this screen.
    ''' </summary>
    Private Sub frmGuestAdress_Activated(sender As Object, e As EventArgs) Handles Me.Activated
        Try
            ApplySettings(ButtonMessages.GuestCompanyBack, cmdBack, True)
            ApplySettings(ButtonMessages.GuestCompanyNext, cmdNext, True)

            ApplySettings(TextBoxStates.Default_, txtAddress)
            ApplySettings(TextBoxStates.Default_, txtCity)
            ApplySettings(TextBoxStates.Default_, txtState)
            ApplySettings(TextBoxStates.Default_, txtZip)

            ApplySettings(CustomControls.Keyboard, keyboardControl)

            ApplySettings(LabelMessages.Address, lblAddress, True)
            ApplySettings(LabelMessages.City, lblCity, True)
            ApplySettings(LabelMessages.State, lblState, True)
            ApplySettings(LabelMessages.Zip, lblZipCode, True)

            txtAddress.Focus()
        Catch ex As Exception
            Main.Log.WriteLine(ex)
        End Try
    End Sub

    Private Sub txtGeneral_GotFocus(sender As Object, e As EventArgs) Handles txtAddress.GotFocus, txtCity.GotFocus, txtState.GotFocus, txtZip.GotFocus
        keyboardFocus = CType(sender, TextBox)
    End Sub

    Private Sub frmGuestCompany_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try

            Me.DoubleBuffered = True

            Main.Log.WriteLine("Loading GuestAddress Form")

            ' The error highlight lasts for one tick of this shared interval.
            timerError.Interval = Main.g_TextBoxErrorTimerInterval
            lblError.Text = String.Empty
            Main.globalClass.ResizeFormControls(Me, 16.0F)

            ' Right padding as wide as a vertical scrollbar, and a label width reduced by the same
            ' amount, keep wrapped question text from being covered by the scrollbar. Height 0
            ' lets the label grow downward.
            Dim scrollWidth = SystemInformation.VerticalScrollBarWidth
            tblPanelQuestionText.Padding = New Padding(0, 0, scrollWidth, 0)
            tblPanelQuestionText.HorizontalScroll.Enabled = False
            tblPanelQuestionText.HorizontalScroll.Visible = False
            lblAddressQuestion.MaximumSize = New Size(tblPanelQuestionText.Width - scrollWidth, 0)
            lblAddressQuestion.TextAlign = QuestionTextAlignment
            ' A configured question text replaces the default address prompt.
            If Not String.IsNullOrEmpty(QuestionText) Then
                ApplySettings(LabelMessages.VisitorQuestionLabel, lblAddressQuestion, True)
                lblAddressQuestion.Text = CStr(InsertNewLine(QuestionText))
            Else
                ApplySettings(LabelMessages.AddressQuestion, lblAddressQuestion, True)
            End If

            If Not String.IsNullOrEmpty(Main.o.CurrentUser.GuestAddressCondensed) Then
                Dim arrstrAddress() As String = Split(Main.o.CurrentUser.GuestAddressCondensed, "$%")
                txtAddress.Text = arrstrAddress(0)
                txtCity.Text = arrstrAddress(1)
                txtState.Text = arrstrAddress(2)
                ' A bare nine-digit zip such as "787011234" is shown as "78701-1234"; other
                ' lengths are shown unchanged.
                If arrstrAddress(3).Length = 9 Then
                    txtZip.Text = arrstrAddress(3).Substring(0, 5) + "-" + arrstrAddress(3).Substring(5)
                Else
                    txtZip.Text = arrstrAddress(3)
                End If

            End If

            txtAddress.Focus()

            ResizePanel()

            panelKeyBoard.Visible = True

        Catch ex As Exception
            Main.Log.WriteLine(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Stretches the keyboard panel across the form with a 5-pixel margin on each side.
    ''' </summary>
    Private Sub ResizePanel()

        panelKeyBoard.Width = Me.Width - 10
        panelKeyBoard.Left = 5

    End Sub

    ''' <summary>
    ''' Proper-cases the address and puts the caret at the end, so further typing is appended.
    ''' </summary>
    Private Sub txtCompanyName_LostFocus(sender As Object, e As EventArgs)
        Try
            txtAddress.Text = Main.o.Functions.FormatProperCase(txtAddress.Text)
            txtAddress.Select(txtAddress.Text.Length, 0)
        Catch ex As Exception
            Main.Log.WriteLine(ex)
        End Try
    End Sub

    Private Sub txtGeneral_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtAddress.KeyPress, txtCity.KeyPress, txtState.KeyPress, txtZip.KeyPress
        Try
            ' Chr(13) is the Enter key; in any of the four boxes it runs the same validation and
            ' save as the Next button.
            If e.KeyChar = Chr(13) Then Call cmdNext_Click(sender, e)
        Catch ex As Exception
            Main.Log.WriteLine(ex)
        End Try
    End Sub

    Private Sub txtGeneral_Leave(sender As Object, e As EventArgs) Handles txtAddress.Leave, txtCity.Leave, txtState.Leave, txtZip.Leave
        ' Leave and Enter switch a box between its default and active look.
        ApplySettings(TextBoxStates.Default_, CType(sender, TextBox))
    End Sub

    Private Sub txtGeneral_Enter(sender As Object, e As EventArgs) Handles txtAddress.Enter, txtCity.Enter, txtState.Enter, txtZip.Enter
        ApplySettings(TextBoxStates.Active, CType(sender, TextBox))
    End Sub

    Private Sub timerError_Tick(sender As Object, e As EventArgs) Handles timerError.Tick
        ' The timer is one-shot. The flagged box goes back to Active if the user is still in it,
        ' otherwise to Default. lblError keeps its message.
        timerError.Stop()
        If (timeoutFocus.Focused) Then
            ApplySettings(TextBoxStates.Active, timeoutFocus)
        Else
            ApplySettings(TextBoxStates.Default_, timeoutFocus)
        End If
    End Sub

    Private Sub keyboardControl_KeyboardKeyClick(ByVal sender As Object, ByVal e As HelperLibrary.Keyboard.KeyboardEventArgs) Handles keyboardControl.KeyboardKeyClick
        Try
            ' Only enabled keys of the ordinary key type are handled; other key types return here.
            If e.KeyboardKey Is Nothing OrElse Not e.KeyboardKey.Enabled OrElse Not e.KeyboardKey.KeyType = HelperLibrary.Keyboard.KeyboardControl.AdvancedKeyType.Keyboard_Key Then Exit Sub

            ' Tapping the keyboard can take focus from the text box, so focus goes back to the
            ' last box, or to the address box if none was used, before keystrokes are sent to the
            ' focused control.
            If keyboardFocus IsNot Nothing AndAlso Not keyboardFocus.Focused Then
                keyboardFocus.Focus()
            ElseIf keyboardFocus Is Nothing Then
                txtAddress.Focus()
            End If

            ' The "Clear" key, matched without regard to case, empties the whole box instead of
            ' sending a keystroke.
            If String.Compare(e.KeyboardKey.Value, "Clear", True) = 0 Then
                keyboardFocus.ResetText()
            Else
                HelperLibrary.Keyboard.HelperMethods.SendKeyStrokes(keyboardControl, e.KeyboardKey)
            End If

        Catch ex As Exception
            Main.Log.WriteLine(ex)
        End Try
    End Sub

End Class
