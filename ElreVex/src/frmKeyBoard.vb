' Provides an on-screen keyboard form that edits a copy of a caller's TextBox and writes the
' result back when Enter is confirmed. ShowKeyboard reuses or creates the KeyboardForm instance
' and sets its style, background and keyboard layout. It then binds the caller's text box,
' password masking and length limit, and copies the caller's text into txtKeyboardResults. Key
' clicks from keyboardControl edit txtKeyboardResults, with number-pad rules for signs and
' decimals. Enter runs the optional ValidateTextBox delegate before copying the text back, and
' Enter and Cancel both close the form and clear KeyboardForm so the next ShowKeyboard builds a
' fresh one.
Imports HelperLibrary.Keyboard

Public Class frmKeyBoard
    Inherits ElreVex.frmBase
    Private CurrentForm As Form
    ''' <summary>
    ''' Caller's text box, set by ShowKeyboard on the KeyboardForm instance; it receives
    ''' txtKeyboardResults.Text when Enter is accepted.
    ''' </summary>
    Private CurrentTextBox As TextBox
    Private blnShiftOn As Boolean = False

    ''' <summary>
    ''' Read in Load to choose between GlobalMessages styling of the buttons and keyboard and plain
    ''' button captions with the form's back color, so it must be set before the form loads to take
    ''' effect.
    ''' </summary>
    Private bUseStyle As Boolean = False

    ''' <summary>
    ''' Exposes the edited text directly, which is how a caller reads the result when no
    ''' CurrentTextBox is bound and Enter closes the form through DialogResult.OK.
    ''' </summary>
    Public Property KeyboardResults As String
        Get
            Return Me.txtKeyboardResults.Text
        End Get
        Set(value As String)
            Me.txtKeyboardResults.Text = value
        End Set
    End Property

    Public Property UseStyle() As Boolean
        Get
            Return Me.bUseStyle
        End Get
        Set(ByVal value As Boolean)
            bUseStyle = value

            ' Keeps the background image in step with the style flag.
            Me.UseBackgroundImage = bUseStyle
        End Set
    End Property

    Public Property KeyboardType() As KeyboardControl.KeyboardTypes
        Get
            Return Me.keyboardControl.KeyboardType
        End Get
        Set(ByVal value As KeyboardControl.KeyboardTypes)
            Me.keyboardControl.KeyboardType = value
        End Set
    End Property

    Private Sub ProcessKeyPress(txtData As String)
        CurrentTextBox.Text = txtData
    End Sub

    ''' <summary>
    ''' A new KeyboardForm gets style, background and layout copied explicitly. When an existing one
    ''' is reused, only the assignments made on Me above reach it, while the text box binding below
    ''' is always applied.
    ''' </summary>
    Public Sub ShowKeyboard(ActiveTextBox As TextBox, MaxLength As Integer, Optional ByVal UseStyle As Boolean = False, Optional UsePassword As Boolean = False, Optional keyboardType As KeyboardControl.KeyboardTypes = KeyboardControl.KeyboardTypes.Full, Optional ByVal backgroundImageType As GlobalMessages.Backgrounds = GlobalMessages.Backgrounds.None)
        bUseStyle = UseStyle

        Me.BackgroundImageType = backgroundImageType

        Me.UseBackgroundImage = UseStyle

        Me.keyboardControl.KeyboardType = keyboardType

        ' A null or disposed KeyboardForm is replaced before showing, since a disposed form cannot
        ' be shown.
        If KeyboardForm Is Nothing OrElse KeyboardForm.IsDisposed Then
            KeyboardForm = New frmKeyBoard()

            KeyboardForm.bUseStyle = UseStyle

            KeyboardForm.BackgroundImageType = backgroundImageType

            KeyboardForm.UseBackgroundImage = UseStyle

            KeyboardForm.keyboardControl.KeyboardType = keyboardType
        End If

        Try
            KeyboardForm.Show()

        Catch ex As Exception
            Log.WriteLine(ex)

            ' If Show fails, one retry is made with a fresh instance; a second failure is logged
            ' and the method returns without binding the text box.
            Try
                KeyboardForm = New frmKeyBoard()

                KeyboardForm.bUseStyle = UseStyle

                KeyboardForm.BackgroundImageType = backgroundImageType

                KeyboardForm.UseBackgroundImage = UseStyle

                KeyboardForm.keyboardControl.KeyboardType = keyboardType

                KeyboardForm.Show()
            Catch ex2 As Exception
                Log.WriteLine(ex2)
                Return
            End Try
        End Try

        Try
            KeyboardForm.CurrentTextBox = ActiveTextBox
            ' Chr(42) is the asterisk mask; assigning Nothing sets PasswordChar to the null
            ' character, which shows the text plainly.
            If UsePassword = True Then
                KeyboardForm.txtKeyboardResults.PasswordChar = Chr(42)
            Else
                KeyboardForm.txtKeyboardResults.PasswordChar = Nothing
            End If
            KeyboardForm.txtKeyboardResults.Text = KeyboardForm.CurrentTextBox.Text
            ' A zero or negative MaxLength leaves the result box's current limit unchanged.
            If MaxLength > 0 Then
                KeyboardForm.txtKeyboardResults.MaxLength = MaxLength
            End If
            ' Places the caret after the last character and scrolls it into view, e.g. for text
            ' "123" the selection starts at 3 with length 0.
            KeyboardForm.txtKeyboardResults.Select(Len(KeyboardForm.txtKeyboardResults.Text), 0)
            KeyboardForm.txtKeyboardResults.ScrollToCaret()
        Catch ex As Exception
            Log.WriteLine(ex)
            KeyboardForm.Close()
            KeyboardForm = Nothing
        End Try

    End Sub

    Private Sub frmKeyBoard_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
    End Sub

    Private Sub frmKeyBoard_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Try
            Main.Log.WriteLine("Loading KeyBoard Form")

            globalClass.ResizeFormControls(Me, 16)

            ' Number pads are narrowed by padding a fifth of the control width on each side, e.g.
            ' a width of 500 leaves the keys in the middle 300 pixels.
            If Me.keyboardControl.KeyboardType = KeyboardControl.KeyboardTypes.Calculator OrElse Me.keyboardControl.KeyboardType = KeyboardControl.KeyboardTypes.NumberPad Then
                Me.keyboardControl.Padding = New Padding((Me.keyboardControl.Width) / 5, Me.keyboardControl.Padding.Top, (Me.keyboardControl.Width) / 5, Me.keyboardControl.Padding.Bottom)
            End If

            If Me.bUseStyle = True Then
                GlobalMessages.ApplySettings(GlobalMessages.ButtonMessages.Enter, Me.cmdEnter, True)
                GlobalMessages.ApplySettings(GlobalMessages.ButtonMessages.Cancel, Me.cmdCancel, True)

                If Me.keyboardControl.KeyboardType = KeyboardControl.KeyboardTypes.NumberPad OrElse Me.keyboardControl.KeyboardType = KeyboardControl.KeyboardTypes.Calculator Then
                    GlobalMessages.ApplySettings(GlobalMessages.CustomControls.NumericPad, Me.keyboardControl)
                Else
                    GlobalMessages.ApplySettings(GlobalMessages.CustomControls.Keyboard, Me.keyboardControl)
                End If
            Else
                Me.keyboardControl.DefaultKeyStyle.BackColor = Me.BackColor

                Me.cmdEnter.Text = GlobalMessages.GetText(GlobalMessages.ButtonMessages.Enter)
                Me.cmdCancel.Text = GlobalMessages.GetText(GlobalMessages.ButtonMessages.Cancel)
            End If

            ' On screens scaled above the base ratio, Cancel is re-anchored 10 pixels from the
            ' right edge and 5 from the bottom, with Enter 10 pixels to its left. The result box
            ' is stretched to the form width less 10.
            If Main.g_ScreenHeightRatio > 1 OrElse Main.g_ScreenWidthRatio > 1 Then
                Me.cmdCancel.Location = New Point(Me.Width - Me.cmdCancel.Width - 10, Me.Height - Me.cmdCancel.Height - 5)
                Me.cmdEnter.Location = New Point(Me.cmdCancel.Left - Me.cmdEnter.Width - 10, cmdCancel.Location.Y)

                Me.txtKeyboardResults.Width = Me.Width - 10
                Me.txtKeyboardResults.Left = 5
            End If

        Catch ex As Exception
            Log.WriteLine(ex)
        End Try

    End Sub ' END FormLoad

    Private Sub cmdEnter_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdEnter.Click
        Try
            ' With a validator, the text is written back only if it returns True; Invoke on a
            ' multicast delegate returns the last handler's result. Without a validator but with a
            ' target box, the text is copied unconditionally. With neither, setting DialogResult
            ' closes a modally shown form.
            If ValidateTextBox IsNot Nothing Then
                ' See if the value validates
                If ValidateTextBox.Invoke(Me.txtKeyboardResults) Then
                    ' Validates OK.  Put back into current text box.
                    Me.CurrentTextBox.Text = Me.txtKeyboardResults.Text

                    Me.Close()
                    KeyboardForm = Nothing
                Else
                    MessageBox.Show(GlobalMessages.GetText(GlobalMessages.PromptMessages.InvalidValue))
                End If
            ElseIf CurrentTextBox IsNot Nothing Then
                ' Validate delegate not defined.  Just go by values here.
                Me.CurrentTextBox.Text = Me.txtKeyboardResults.Text

                Me.Close()
                KeyboardForm = Nothing
            Else
                DialogResult = DialogResult.OK
            End If
        Catch ex As Exception
            Log.WriteLine(ex)
        End Try

    End Sub

    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        Try
            Me.Close()
            KeyboardForm = Nothing
        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub

    Private Sub txtKeyboardResults_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtKeyboardResults.KeyPress
        Try
            ' Enter and Escape typed into the result box act as the Enter and Cancel buttons.
            If e.KeyChar = vbCr Then
                cmdEnter_Click(sender, e)
            ElseIf e.KeyChar = Chr(27) Then
                cmdCancel_Click(sender, e)
            End If
        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Closes the form and clears KeyboardForm, matching what Enter and Cancel do.
    ''' </summary>
    Public Sub CloseForm()
        Me.Close()
        KeyboardForm = Nothing
    End Sub

    Private Sub keyboardControl_KeyboardKeyClick(ByVal sender As Object, ByVal e As HelperLibrary.Keyboard.KeyboardEventArgs) Handles keyboardControl.KeyboardKeyClick
        Try
            ' Only enabled keys of type Key are processed, and a key whose value is "Clear"
            ' (compared case-insensitively) empties the result box.
            If e.KeyboardKey IsNot Nothing AndAlso e.KeyboardKey.Enabled AndAlso e.KeyboardKey.KeyType = KeyboardControl.AdvancedKeyType.Key Then
                If String.Compare(e.KeyboardKey.Value, "Clear", True) = 0 Then
                    Me.txtKeyboardResults.ResetText()
                Else
                    ' On the number pad, + and - set the sign instead of being typed: every sign
                    ' character is stripped and the pressed one is prefixed. E.g. "12.5" with the
                    ' caret at 4 and "-" pressed gives "-12.5", which grew by one, so the caret
                    ' moves to 5. "-12.5" with "+" gives "+12.5" at the same length, so the caret
                    ' stays put. Pressing "-" on "-12.5" changes nothing.
                    If Me.keyboardControl.KeyboardType = KeyboardControl.KeyboardTypes.NumberPad AndAlso (String.Compare(e.KeyboardKey.Value, "+", True) = 0 OrElse String.Compare(e.KeyboardKey.Value, "-", True) = 0) Then
                        Dim _result As String = Me.txtKeyboardResults.Text
                        Dim _textBefore As String = Me.txtKeyboardResults.Text
                        Dim _selectionStart = Me.txtKeyboardResults.SelectionStart

                        _result = _result.Replace("-", String.Empty)
                        _result = _result.Replace("+", String.Empty)

                        _result = e.KeyboardKey.Value & _result

                        If _result <> Me.txtKeyboardResults.Text Then
                            Me.txtKeyboardResults.Text = _result

                            If _result.Length = (_textBefore.Length + 1) Then
                                _selectionStart += 1
                            End If

                            ' Clamps the caret to the new text length so SelectionStart stays in
                            ' range.
                            If _selectionStart > Me.txtKeyboardResults.Text.Length Then
                                _selectionStart = Me.txtKeyboardResults.Text.Length
                            End If

                            If _selectionStart <> Me.txtKeyboardResults.SelectionStart Then
                                Me.txtKeyboardResults.SelectionStart = _selectionStart
                            End If
                        End If
                    ElseIf Me.keyboardControl.KeyboardType = KeyboardControl.KeyboardTypes.NumberPad AndAlso (String.Compare(e.KeyboardKey.Value, ".", True) = 0 AndAlso Me.txtKeyboardResults.Text.Contains(".")) Then
                        'Do not add a second decimal
                    Else
                        ' Focus moves to the result box first so that it is the focused control
                        ' when HelperMethods.SendKeyStrokes sends the key.
                        If Me.txtKeyboardResults.Focused = False Then Me.txtKeyboardResults.Focus()

                        HelperMethods.SendKeyStrokes(Me.keyboardControl, e.KeyboardKey)
                    End If
                End If
            End If
        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Validator signature: it receives the result box itself and returns True to accept its text.
    ''' </summary>
    Public Delegate Function ValidateVal(ByRef textbox As TextBox) As Boolean

    Public ValidateTextBox As ValidateVal ' Multicast delegate

End Class
