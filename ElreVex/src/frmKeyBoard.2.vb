' On-screen keyboard form that edits a copy of a target TextBox's text and writes it back on
' Enter. ShowKeyboard reuses or creates the shared instance held in Main.KeyboardForm, applies
' style, background, keyboard type, password masking and length, and then seeds the results box
' with the target's text. Key clicks from keyboardControl become SendKeys input to the focused
' results box. Clear, sign toggling and a single decimal point get special handling on the numeric
' pad. Closing through Enter, Escape or Cancel sets Main.KeyboardForm to Nothing, so the next
' ShowKeyboard call builds a fresh instance.
Imports HelperLibrary.Keyboard

Public Class frmKeyBoard

#Region "Form Members"

    ''' <summary>
    ''' The results TextBox is passed ByRef. Returning False keeps the form open and shows an
    ''' invalid-value message instead of copying the text back.
    ''' </summary>
    Public Delegate Function ValidateVal(ByRef textbox As TextBox) As Boolean
    ''' <summary>
    ''' When set, cmdEnter_Click asks this before copying text to the target. When Nothing, the text
    ''' is copied with no check.
    ''' </summary>
    Public ValidateTextBox As ValidateVal

    Private CurrentForm As Form

    ''' <summary>
    ''' Receives the edited text on Enter. ShowKeyboard assigns it on Main.KeyboardForm, not on the
    ''' instance the call was made on.
    ''' </summary>
    Private CurrentTextBox As TextBox

    Private blnShiftOn As Boolean = False

    'Style can be either system default (false) or image style (true)
    Private bUseStyle As Boolean = False

#End Region

#Region "Form Properties"

    ''' <summary>
    ''' Reads and writes the results box directly, so a read returns edits that Enter has not yet
    ''' confirmed.
    ''' </summary>
    Property KeyboardResults() As String
        Get
            Return txtKeyboardResults.Text
        End Get
        Set(ByVal value As String)
            txtKeyboardResults.Text = value
        End Set
    End Property

    Public Property UseStyle() As Boolean
        Get
            Return bUseStyle
        End Get
        Set(ByVal value As Boolean)
            bUseStyle = value
            ' Keeps the background image flag in step with the style flag.
            UseBackgroundImage = bUseStyle
        End Set
    End Property

    ''' <summary>
    ''' Passes straight through to keyboardControl. A change made after Load does not redo the
    ''' numeric pad padding or the styling chosen in frmKeyBoard_Load.
    ''' </summary>
    Public Property KeyboardType() As KeyboardControl.KeyboardTypes
        Get
            Return keyboardControl.KeyboardType
        End Get
        Set(ByVal Value As KeyboardControl.KeyboardTypes)
            keyboardControl.KeyboardType = Value
        End Set
    End Property

#End Region

#Region "Form Methods"

    Private Sub ProcessKeyPress(ByVal txtData As String)

        CurrentTextBox.Text = txtData

    End Sub

    ''' <summary>
    ''' All binding work goes to Main.KeyboardForm, which is reused while it exists and is not
    ''' disposed. A MaxLength of 0 or less leaves the results box's current limit in place.
    ''' </summary>
    Public Sub ShowKeyboard(ByVal ActiveTextBox As TextBox, ByVal MaxLength As Integer, Optional ByVal UseStyle As Boolean = False, Optional ByVal UsePassword As Boolean = False,
                            Optional keyboardType As KeyboardControl.KeyboardTypes = KeyboardControl.KeyboardTypes.Alphanumeric, Optional backgroundImageType As GlobalMessages.Backgrounds = GlobalMessages.Backgrounds.None)

        ' These settings land on the calling instance, which matters when the caller is the shared
        ' form about to be reused.
        bUseStyle = UseStyle
        Me.BackgroundImageType = backgroundImageType
        UseBackgroundImage = UseStyle
        keyboardControl.KeyboardType = keyboardType

        ' A new shared form is built only when none exists or the last one was disposed. A reused
        ' one keeps the style, background and type it already had unless it is the caller itself.
        If Main.KeyboardForm Is Nothing OrElse Main.KeyboardForm.IsDisposed Then

            Main.KeyboardForm = New frmKeyBoard()
            Main.KeyboardForm.bUseStyle = UseStyle
            Main.KeyboardForm.BackgroundImageType = backgroundImageType
            Main.KeyboardForm.UseBackgroundImage = UseStyle
            Main.KeyboardForm.keyboardControl.KeyboardType = keyboardType

        End If

        ' If Show fails, the method retries once with a freshly built instance. If that also
        ' fails, it returns without binding any target.
        Try
            Main.KeyboardForm.Show()
        Catch ex As Exception
            Main.Log.WriteLine(ex)
            Try
                Main.KeyboardForm = New frmKeyBoard()
                Main.KeyboardForm.bUseStyle = UseStyle
                Main.KeyboardForm.BackgroundImageType = backgroundImageType
                Main.KeyboardForm.UseBackgroundImage = UseStyle
                Main.KeyboardForm.keyboardControl.KeyboardType = keyboardType
                Main.KeyboardForm.Show()
            Catch exc As Exception
                Main.Log.WriteLine(exc)
                Exit Sub
            End Try
        End Try

        Try

            ' Binding happens after Show, so the Load handler has already run with the settings
            ' applied above.
            Main.KeyboardForm.CurrentTextBox = ActiveTextBox

            If UsePassword Then
                Main.KeyboardForm.txtKeyboardResults.PasswordChar = "*"
            Else
                Main.KeyboardForm.txtKeyboardResults.PasswordChar = ""
            End If

            ' The form edits a copy of the text. The target only changes when Enter succeeds.
            Main.KeyboardForm.txtKeyboardResults.Text = ActiveTextBox.Text

            ' On a reused form, a limit from an earlier call stays in force when MaxLength is 0 or
            ' less.
            If MaxLength > 0 Then Main.KeyboardForm.txtKeyboardResults.MaxLength = MaxLength

            ' Set selection start to end of text
            Main.KeyboardForm.txtKeyboardResults.Select(Len(Main.KeyboardForm.txtKeyboardResults.Text), 0)
            ' Brings the end of long text into view after the caret is moved there.
            Main.KeyboardForm.txtKeyboardResults.ScrollToCaret()

        Catch ex As Exception
            ' Any failure while binding closes and drops the shared form, so the next call starts
            ' from a new instance.
            Main.Log.WriteLine(ex)
            Main.KeyboardForm.Close()
            Main.KeyboardForm = Nothing
        End Try

    End Sub

#End Region

#Region "Form Event Handlers"

    Private Sub frmKeyBoard_Activated(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Activated

    End Sub

    ''' <summary>
    ''' Layout and styling run once, at load, from the settings ShowKeyboard applied before showing
    ''' the form.
    ''' </summary>
    Private Sub frmKeyBoard_Load(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Load
        Try

            Main.Log.WriteLine("Loading KeyBoard Form")
            Main.globalClass.ResizeFormControls(Me, 16)

            If keyboardControl.KeyboardType = KeyboardControl.KeyboardTypes.DefaultNumericPad OrElse keyboardControl.KeyboardType = KeyboardControl.KeyboardTypes.NumericPad Then
                ' Numeric pads get a quarter of the control's width as left and right padding. For
                ' example, a 400-pixel control has 100 pixels on each side, which leaves 200
                ' pixels in the middle for the keys.
                keyboardControl.Padding = New Padding(keyboardControl.Width / 4, keyboardControl.Padding.Top, keyboardControl.Width / 4, keyboardControl.Padding.Bottom)
            End If

            ' Styled mode takes button and keyboard settings from GlobalMessages. Otherwise the
            ' keys take the form's back colour and the buttons only receive their localised text.
            If bUseStyle Then
                GlobalMessages.ApplySettings(GlobalMessages.ButtonMessages.Enter, cmdEnter, True)
                GlobalMessages.ApplySettings(GlobalMessages.ButtonMessages.Cancel, cmdCancel, True)
                If keyboardControl.KeyboardType = KeyboardControl.KeyboardTypes.DefaultNumericPad OrElse keyboardControl.KeyboardType = KeyboardControl.KeyboardTypes.NumericPad Then
                    GlobalMessages.ApplySettings(GlobalMessages.CustomControls.NumericPad, keyboardControl)
                Else
                    GlobalMessages.ApplySettings(GlobalMessages.CustomControls.Keyboard, keyboardControl)
                End If
            Else
                keyboardControl.DefaultKeyStyle.BackColor = BackColor
                cmdEnter.Text = GlobalMessages.GetText(GlobalMessages.ButtonMessages.Enter)
                cmdCancel.Text = GlobalMessages.GetText(GlobalMessages.ButtonMessages.Cancel)
            End If

            ' Re-arrange the locations for the boxes on 1080p screens (cmdenter to the left, cmdcancel to the right)
            If g_ScreenHeightRatio > 1 OrElse g_ScreenWidthRatio > 1 Then
                ' Cancel sits 10 px from the right edge and 5 px from the bottom, with Enter 10 px
                ' to its left on the same row. For example, on an 800-wide form with 100-wide
                ' buttons, Cancel goes to x=690 and Enter to x=580.
                cmdCancel.Location = New Point(Me.Width - cmdCancel.Width - 10, Me.Height - cmdCancel.Height - 5)
                cmdEnter.Location = New Point(cmdCancel.Left - cmdEnter.Width - 10, cmdCancel.Location.Y)
                txtKeyboardResults.Width = Me.Width - 10
                txtKeyboardResults.Left = 5
            End If
        Catch ex As Exception
            Main.Log.WriteLine(ex)
        End Try
    End Sub

    ''' <summary>
    ''' The validator is checked first, then a plain copy to the target. With neither, the handler
    ''' only sets DialogResult to OK and leaves Main.KeyboardForm in place.
    ''' </summary>
    Private Sub cmdEnter_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdEnter.Click
        Try

            If ValidateTextBox IsNot Nothing Then

                ' The validator receives the results box, not the target, so it can check or alter
                ' the text before the copy.
                If ValidateTextBox(txtKeyboardResults) Then
                    CurrentTextBox.Text = txtKeyboardResults.Text
                    Close()
                    ' Clearing the reference after Close makes ShowKeyboard build a new instance
                    ' next time.
                    Main.KeyboardForm = Nothing
                Else
                    MessageBox.Show(GlobalMessages.GetText(GlobalMessages.PromptMessages.InvalidValue))
                End If

            ElseIf CurrentTextBox IsNot Nothing Then
                CurrentTextBox.Text = txtKeyboardResults.Text
                Close()
                Main.KeyboardForm = Nothing
            Else
                Me.DialogResult = DialogResult.OK
            End If

        Catch ex As Exception
            Main.Log.WriteLine(ex)
        End Try

    End Sub

    Private Sub cmdCancel_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdCancel.Click

        Try

            Close()
            Main.KeyboardForm = Nothing

        Catch ex As Exception
            Main.Log.WriteLine(ex)
        End Try

    End Sub

    ''' <summary>
    ''' Carriage return and Escape typed into the results box go to the same handlers as the Enter
    ''' and Cancel buttons.
    ''' </summary>
    Private Sub txtKeyboardResults_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles txtKeyboardResults.KeyPress

        Try

            Select Case e.KeyChar
                Case Chr(13)
                    cmdEnter_Click(sender, e)
                Case Chr(27)
                    cmdCancel_Click(sender, e)
            End Select

        Catch ex As Exception
            Main.Log.WriteLine(ex)
        End Try

    End Sub

    ''' <summary>
    ''' Lets outside code close the keyboard and drop the shared reference in one step.
    ''' </summary>
    Public Sub CloseForm()

        Me.Close()
        Main.KeyboardForm = Nothing

    End Sub

    ''' <summary>
    ''' "Paste" the selected keyboard key into whatever textbox that is in focus (like a VK)
    ''' </summary>
    Private Sub keyboardControl_KeyboardKeyClick(sender As Object, e As KeyboardEventArgs) Handles keyboardControl.KeyboardKeyClick

        Try

            ' Only enabled keys of the Default key type produce input here. All other keys are
            ' ignored.
            If e.KeyboardKey IsNot Nothing Then
                If Not e.KeyboardKey.Enabled Then Exit Sub

                If e.KeyboardKey.KeyType <> KeyboardControl.AdvancedKeyType.Default Then Exit Sub

                ' Clear is matched case-insensitively and empties the results box without sending
                ' keys.
                If String.Compare(e.KeyboardKey.Value, "Clear", True) = 0 Then
                    txtKeyboardResults.ResetText()
                    Exit Sub
                End If

                'Invert the sign if the +/- key is pressed
                If keyboardControl.KeyboardType = KeyboardControl.KeyboardTypes.NumericPad Then
                    ' Every + and - is stripped, then the pressed sign is put in front. For
                    ' example, "12" with "-" becomes "-12", one character longer, so the caret
                    ' moves right by one. "-12" with "+" becomes "+12", the same length, so the
                    ' caret stays put.
                    If String.Compare(e.KeyboardKey.Value, "+", True) = 0 OrElse String.Compare(e.KeyboardKey.Value, "-", True) = 0 Then
                        Dim txt As String = txtKeyboardResults.Text
                        Dim cpy As String = txtKeyboardResults.Text
                        Dim pos = txtKeyboardResults.SelectionStart
                        txt = txt.Replace("-", String.Empty)
                        txt = txt.Replace("+", String.Empty)
                        txt = e.KeyboardKey.Value & txt

                        ' Pressing the sign that is already in front changes nothing, so the
                        ' method returns early.
                        If txtKeyboardResults.Text = txt Then Exit Sub

                        txtKeyboardResults.Text = txt
                        If txt.Length = cpy.Length + 1 Then pos += 1
                        ' Clamping keeps the caret inside the new text.
                        If pos > txtKeyboardResults.Text.Length Then pos = txtKeyboardResults.Text.Length
                        If pos <> txtKeyboardResults.SelectionStart Then txtKeyboardResults.SelectionStart = pos
                        Exit Sub
                    End If
                End If

                'If the decimal point has already been hit then do not process it again
                If keyboardControl.KeyboardType = KeyboardControl.KeyboardTypes.NumericPad AndAlso _
                    String.Compare(e.KeyboardKey.Value, ".", True) = 0 Then
                    ' A second decimal point is dropped only for NumericPad. DefaultNumericPad has
                    ' no such check.
                    If txtKeyboardResults.Text.Contains(".") Then Exit Sub
                End If

                ' SendKeys types into whichever control has focus, so the results box must hold
                ' focus first.
                If Not txtKeyboardResults.Focused Then txtKeyboardResults.Focus()
                ' Shift or Caps Lock sends the upper-case form. Value takes precedence over Text,
                ' and a key with neither sends nothing.
                If keyboardControl.IsShiftPressed OrElse keyboardControl.IsCapsLockPressed Then
                    If e.KeyboardKey.Value IsNot Nothing Then
                        SendKeys.Send(e.KeyboardKey.UpperValue)
                    ElseIf e.KeyboardKey.Text IsNot Nothing Then
                        SendKeys.Send(e.KeyboardKey.UpperText)
                    End If
                Else
                    If e.KeyboardKey.Value IsNot Nothing Then
                        SendKeys.Send(e.KeyboardKey.Value)
                    ElseIf e.KeyboardKey.Text IsNot Nothing Then
                        SendKeys.Send(e.KeyboardKey.Text)
                    End If

                End If
            End If
        Catch ex As Exception
            Main.Log.WriteLine(ex)
        End Try

    End Sub

#End Region

End Class
