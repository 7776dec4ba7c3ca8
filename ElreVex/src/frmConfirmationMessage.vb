''' <summary>
''' Shows a yes/no confirmation prompt and returns the answer as DialogResult Yes or No. The caller
''' sets the prompt text through Message. Load fills the button captions from GlobalMessages and
''' scales the controls, creating the shared globalClass first if it is Nothing. Every answer path
''' clears the shared ConfirmationMessageForm reference before setting the result: the Yes button,
''' the second button captioned No, and the Enter and Escape keys.
''' </summary>
Public Class frmConfirmationMessage
    Private Sub frmFingerPrintRegistration_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            Log.WriteLine("Loading Confirmation Message Form")
            If globalClass Is Nothing Then
                globalClass = New Globals()
            End If
            cmdYes.Text = GlobalMessages.GetText(GlobalMessages.ButtonMessages.Yes)
            ' cmdTryAgain shows the No caption, and its click returns DialogResult.No.
            cmdTryAgain.Text = GlobalMessages.GetText(GlobalMessages.ButtonMessages.No)
            globalClass.ResizeFormControls(Me, 16)
        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub

    Public Property Message As Object
        Get
            Return lblHeader.Text
        End Get
        Set(value As Object)
            lblHeader.Text = CStr(value)
        End Set
    End Property


    Private Sub cmdYes_Click(sender As Object, e As EventArgs) Handles cmdYes.Click
        Try
            ' This runs before Close, so the shared reference never points at a closed form.
            ConfirmationMessageForm = Nothing
            Me.DialogResult = DialogResult.Yes
            Me.Close()
        Catch ex As Exception
            Log.WriteLine(ex)
        End Try

    End Sub

    Private Sub cmdNo_Click(sender As Object, e As EventArgs)
        Try
            ConfirmationMessageForm = Nothing
            Me.DialogResult = DialogResult.No
        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub

    Private Sub frmConfirmationMessage_KeyUp(sender As Object, e As KeyEventArgs) Handles Me.KeyUp
        Try
            ' This runs on every key release, not only Enter or Escape, so any key clears the
            ' shared reference.
            ConfirmationMessageForm = Nothing
            '//ENTER KEY.
            If e.KeyValue = 13 Then
                ' Nothing is passed as the event arguments, which cmdYes_Click never reads.
                cmdYes_Click(sender, Nothing)
                '//ESCAPE KEY.
            ElseIf e.KeyValue = 27 Then
                ' cmdNo_Click has no Handles clause, so Escape is its only caller. Setting
                ' DialogResult closes a modal dialog, so Escape returns No, as the No button
                ' does.
                cmdNo_Click(sender, Nothing)
            End If
        Catch ex As Exception
            Log.WriteLine(ex)
        End Try

    End Sub

    Private Sub cmdTryAgain_Click(sender As Object, e As EventArgs) Handles cmdTryAgain.Click
        Try
            ConfirmationMessageForm = Nothing
            Me.DialogResult = DialogResult.No
            Me.Close()
        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub
End Class
