Imports HelperLibrary.Keyboard
Imports System.Text

''' <summary>
''' Dialog that asks for the admin password. Setting DialogResult in the button handlers closes the
''' form when it is shown modally, so the caller learns the outcome from that result.
''' </summary>
Public Class frmEnterAdminPassword

    Private Sub txtAdminPassword_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtAdminPassword.KeyPress
        Try
            ' Enter (13) and Escape (27) call the button handlers directly, so the keys act
            ' exactly like OK and Cancel.
            Select Case e.KeyChar
                Case Chr(13)
                    btnOK_Click(sender, e)
                Case Chr(27)
                    btnCancel_Click(sender, e)
            End Select
        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub

    Public Sub frmEnterAdminPassword_Activated(sender As Object, e As System.EventArgs) Handles MyBase.Activated
        Try
            ' Runs on every activation, so the captions are set again each time the form regains
            ' focus.
            btnOK.Text = GetText(ButtonMessages.OK)
            btnCancel.Text = GetText(ButtonMessages.Cancel)
            PanelKeyboard.Visible = True
            lblMessage.Text = GetText(LabelMessages.PleaseEnterAdminPassword)
        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub


    Private Sub frmEnterAdminPassword_Load(sender As Object, e As System.EventArgs) Handles MyBase.Load
        Try
            Log.WriteLine("Loading AdminPassword Form")
            ' Reuses the Activated handler so the localized texts are already in place before the
            ' form is first shown.
            frmEnterAdminPassword_Activated(sender, e)
            globalClass.ResizeFormControls(Me, 16.0F)
            keyboardControlNumeric.DefaultKeyStyle.BackColor = Me.BackColor
            PanelKeyboard.Visible = True
            ' Making the label as wide as the form and moving it to x = 0 stretches it across the
            ' whole form.
            lblMessage.Width = Me.Width
            lblMessage.Location = New Point(0, lblMessage.Location.Y)
            txtAdminPassword.PasswordChar = "*"c
            If String.IsNullOrEmpty(g_adminMasterPassword) Then
                Log.WriteLine("No admin password configured")
            End If
        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub

    Private Sub btnOK_Click(sender As Object, e As System.EventArgs) Handles btnOK.Click
        Try
            ' If no admin password is configured, every entry is rejected, so the dialog can then
            ' only be cancelled. A wrong entry clears the box so the next try starts empty.
            If String.IsNullOrEmpty(g_adminMasterPassword) OrElse txtAdminPassword.Text <> g_adminMasterPassword Then
                AdvMessageBox.Show(GetText(PromptMessages.AdminPasswordIncorrect))
                txtAdminPassword.Text = ""
            Else
                Me.DialogResult = Windows.Forms.DialogResult.OK
            End If
        Catch ex As Exception
            AdvMessageBox.Show(ex)
        End Try
    End Sub

    Private Sub btnCancel_Click(sender As Object, e As System.EventArgs) Handles btnCancel.Click
        Try
            Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub

    Private Sub txtAdminPassword_TextChanged(sender As System.Object, e As System.EventArgs) Handles txtAdminPassword.TextChanged
        Try
            ' Keeps only digits, so typing "12a3 " leaves "123". Writing Text back raises this
            ' event again, but that second pass changes nothing and stops at the inequality check.
            Dim newText As String = txtAdminPassword.Text.Trim
            Dim sb As New StringBuilder
            For i As Integer = 0 To newText.Length - 1
                If Char.IsNumber(newText(i)) Then sb.Append(newText(i))
            Next
            newText = sb.ToString
            If newText <> txtAdminPassword.Text Then
                txtAdminPassword.Text = newText
                ' Setting Text moves the caret to the start, so it is put back at the end for
                ' further typing.
                txtAdminPassword.Select(txtAdminPassword.Text.Length, 0)
            End If
        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub

    Private Sub keyboardControlNumeric_KeyboardKeyClick(sender As Object, e As KeyboardEventArgs) Handles keyboardControlNumeric.KeyboardKeyClick
        Try
            ' Missing or disabled keys are ignored.
            If e.KeyboardKey Is Nothing OrElse Not e.KeyboardKey.Enabled Then Return
            ' A key whose Value is "Clear", in any letter case, empties the box instead of typing.
            If String.Compare(e.KeyboardKey.Value, "Clear", True) = 0 Then
                txtAdminPassword.ResetText()
            Else
                ' SendKeys types into whichever control has focus, so the password box must take
                ' focus first. The key's Value is used in preference to its Text.
                If Not txtAdminPassword.Focused Then txtAdminPassword.Focus()
                If Not String.IsNullOrEmpty(e.KeyboardKey.Value) Then
                    SendKeys.Send(e.KeyboardKey.Value)
                ElseIf Not String.IsNullOrEmpty(e.KeyboardKey.Text) Then
                    SendKeys.Send(e.KeyboardKey.Text)
                End If
            End If
        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub

End Class
