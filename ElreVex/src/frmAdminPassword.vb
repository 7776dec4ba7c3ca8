' Collects a numeric admin password twice, once to enter it and once to confirm it, and stores it
' in the shared g_adminMasterPassword only when the two entries match. Input comes from the
' physical keyboard or from an on-screen numeric keypad that types into the focused text box
' through SendKeys. The isConfirmPassword flag switches the form from the first stage to the
' second, and HandleControls picks the prompt from that flag. The result is reported to the caller
' through DialogResult.
Imports HelperLibrary.Keyboard

Public Class frmAdminPassword
    ''' <summary>
    ''' False while the first entry is taken and True once it is accepted. It is never set back to
    ''' False.
    ''' </summary>
    Private isConfirmPassword As Boolean = False

    ''' <summary>
    ''' Holds the accepted first entry so the confirmation entry can be compared against it.
    ''' </summary>
    Dim strAdminPassword As String = String.Empty

    Private Sub txtAdminPassword_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtAdminPassword.KeyPress
        Try
            Select Case e.KeyChar
                ' Enter and Escape are routed to the OK and Cancel handlers, so the physical
                ' keyboard behaves like the buttons.
                Case ChrW(Keys.Enter)
                    btnOK_Click(sender, e)
                Case ChrW(Keys.Escape)
                    btnCancel_Click(sender, e)
            End Select
        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub

    Public Sub frmAdminPassword_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        Try
            btnOK.Text = GlobalMessages.GetText(GlobalMessages.ButtonMessages.OK)
            btnCancel.Text = GlobalMessages.GetText(GlobalMessages.ButtonMessages.Cancel)
            PanelKeyboard.Visible = True

            HandleControls()
        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub

    Private Sub frmAdminPassword_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            Log.WriteLine("Loading AdminPassword Form")

            ' Load calls the Activated handler directly, so button captions and the prompt are set
            ' before the controls are resized.
            frmAdminPassword_Activated(sender, e)

            Main.globalClass.ResizeFormControls(Me, 16)

            Me.keyboardControlNumeric.DefaultKeyStyle.BackColor = Me.BackColor
            PanelKeyboard.Visible = True
            lblMessage.Width = Me.Width
            lblMessage.Location = New Point(0, lblMessage.Location.Y)

            Me.txtAdminPassword.PasswordChar = "*"c
            ' If no master password exists yet, a default is assigned, so the global is not empty
            ' after the form loads.
            If String.IsNullOrEmpty(g_adminMasterPassword) Then
                g_adminMasterPassword = "<admin-master-password>"
            End If

            HandleControls()
        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub

    Public Sub HandleControls()
        If Not isConfirmPassword Then
            lblMessage.Text = GlobalMessages.GetText(GlobalMessages.LabelMessages.PleaseEnterAdminPassword)
        Else
            lblMessage.Text = GlobalMessages.GetText(GlobalMessages.LabelMessages.ConfirmAdminPassword)
        End If
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Try
            Dim strPassword = txtAdminPassword.Text.Trim

            ' The length check runs on the trimmed, digits-only text, so "123" is rejected and
            ' "1234" goes on to the stage logic.
            If strPassword.Length < 4 Then
                AdvMessageBox.Show(GlobalMessages.GetText(GlobalMessages.PromptMessages.AdminPasswordLimit))
                Exit Sub
            End If

            ' In the first stage the entry is stored, the box is cleared and the prompt changes.
            ' The form stays open.
            If Not isConfirmPassword Then
                isConfirmPassword = True
                strAdminPassword = strPassword
                txtAdminPassword.Text = String.Empty
                HandleControls()
                Exit Sub
            End If

            ' On a mismatch the form stays in the confirmation stage, so a retry is still compared
            ' against the stored first entry.
            If strAdminPassword <> strPassword Then
                AdvMessageBox.Show(GlobalMessages.GetText(GlobalMessages.PromptMessages.PasswordDoesNotMatch))
                Exit Sub
            End If

            txtAdminPassword.Text = strPassword

            'Save Current Admin Password
            g_adminMasterPassword = strPassword
        Catch ex As Exception
            AdvMessageBox.Show(ex)

            ' Leaving here skips setting DialogResult, so the form stays open after an exception.
            Exit Sub
        End Try

        ' Setting DialogResult closes the form, and this is reached only after the global has been
        ' updated.
        Me.DialogResult = DialogResult.OK
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Try
            DialogResult = DialogResult.Cancel
        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub

    Private Sub txtAdminPassword_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtAdminPassword.TextChanged
        Try
            ' Non-digit characters are dropped, so " 12a3" becomes "123".
            Dim strPin As String = txtAdminPassword.Text.Trim

            Dim sb As New System.Text.StringBuilder
            For i As Integer = 0 To strPin.Length - 1
                If Char.IsNumber(strPin(i)) Then
                    sb.Append(strPin(i))
                End If
            Next
            strPin = sb.ToString()

            ' Text is reassigned only when filtering changed it. The nested TextChanged then finds
            ' nothing to change and stops. The caret is moved to the end.
            If strPin <> txtAdminPassword.Text Then
                txtAdminPassword.Text = strPin
                txtAdminPassword.Select(txtAdminPassword.Text.Length, 0)
            End If
        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub

    Private Sub keyboardControlNumeric_KeyboardKeyClick(sender As Object, e As KeyboardEventArgs) Handles keyboardControlNumeric.KeyboardKeyClick
        Try
            If e.KeyboardKey Is Nothing Then Return
            If Not e.KeyboardKey.Enabled Then Return

            ' "Clear" is matched case-insensitively and empties the box instead of sending
            ' keystrokes.
            If String.Compare(e.KeyboardKey.Value, "Clear", True) = 0 Then
                txtAdminPassword.ResetText()
            Else
                ' SendKeys types into whichever control has focus, so the text box is focused
                ' first.
                If Not txtAdminPassword.Focused Then
                    txtAdminPassword.Focus()
                End If
                ' The key's Value is sent if present, otherwise its Text.
                If Not String.IsNullOrEmpty(e.KeyboardKey.Value) Then
                    System.Windows.Forms.SendKeys.Send(e.KeyboardKey.Value)
                ElseIf Not String.IsNullOrEmpty(e.KeyboardKey.Text) Then
                    System.Windows.Forms.SendKeys.Send(e.KeyboardKey.Text)
                End If
            End If
        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub
End Class
