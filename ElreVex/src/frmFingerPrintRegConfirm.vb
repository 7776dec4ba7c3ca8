''' <summary>
''' Dialog that tells an unregistered user they are not on the system and offers to enroll a
''' fingerprint now or to try the scan again. The answer comes back through DialogResult: Yes to
''' enroll, Cancel to try again, and No from the Escape key path. Each of these handlers also clears
''' the global FingerPrintRegConfirmForm reference.
''' </summary>
Public Class frmFingerPrintRegConfirm
    Private Sub frmFingerPrintRegConfirm_Activated(sender As Object, e As EventArgs) Handles Me.Activated
        Try
            ' Texts are applied on every activation, not once at load, so the buttons and header
            ' show the GlobalMessages settings that are current at activation.
            GlobalMessages.ApplySettings(GlobalMessages.ButtonMessages.Yes, cmdYes, True)
            GlobalMessages.ApplySettings(GlobalMessages.ButtonMessages.TryAgain, cmdTryAgain, True)
            GlobalMessages.ApplySettings(GlobalMessages.LabelMessages.SorryYouAreNotRegisteredOnTheSystemWouldYouLikeToEnrollYourFingerprintNow, lblHeader, True)
        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub

    Private Sub frmFingerPrintRegistration_Load(sender As Object, e As EventArgs) Handles Me.Load
        Try
            Log.WriteLine("Loading Fingerprint Registration Confirmation Form")
            ' Created on demand so that resizing works even when no Globals instance exists yet.
            If globalClass Is Nothing Then
                globalClass = New Globals
            End If
            globalClass.ResizeFormControls(Me, 16)
        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub

    Private Sub cmdYes_Click(sender As Object, e As EventArgs) Handles cmdYes.Click
        Try
            FingerPrintRegConfirmForm = Nothing
            Me.DialogResult = DialogResult.Yes
            Me.Close()
        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub

    Private Sub cmdNo_Click(sender As Object, e As EventArgs)
        Try
            FingerPrintRegConfirmForm = Nothing
            Me.DialogResult = DialogResult.No
        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub

    Private Sub frmFingerPrintRegConfirm_KeyUp(sender As Object, e As KeyEventArgs) Handles Me.KeyUp
        Try
            FingerPrintRegConfirmForm = Nothing
            ' Enter and Escape reuse the button handlers, passing Nothing for the unused event
            ' arguments; any other key only clears the form reference.
            If e.KeyValue = Keys.Enter Then
                cmdYes_Click(sender, Nothing)
            ElseIf e.KeyValue = Keys.Escape Then
                cmdNo_Click(sender, Nothing)
            End If
        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub

    Private Sub cmdTryAgain_Click(sender As Object, e As EventArgs) Handles cmdTryAgain.Click
        Try
            FingerPrintRegConfirmForm = Nothing
            Me.DialogResult = DialogResult.Cancel
            Me.Close()
        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub
End Class
