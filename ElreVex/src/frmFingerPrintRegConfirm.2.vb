''' <summary>
''' Asks an unregistered user whether to enroll a fingerprint now and reports the answer through
''' DialogResult: Yes from the Yes button or Enter, Cancel from Try Again, and No from Escape.
''' Captions are applied each time the form is activated, and control sizes are scaled once on load.
''' Each answer path first clears the shared FingerPrintRegConfirmForm reference before it sets the
''' result.
''' </summary>
Public Class frmFingerPrintRegConfirm

#Region "Form Load"
    Private Sub frmFingerPrintRegConfirm_Activated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Activated
        Try
            GlobalMessages.ApplySettings(GlobalMessages.ButtonMessages.Yes, Me.cmdYes, True)
            GlobalMessages.ApplySettings(GlobalMessages.ButtonMessages.TryAgain, Me.cmdTryAgain, True)
            GlobalMessages.ApplySettings(GlobalMessages.LabelMessages.SorryYouAreNotRegisteredOnTheSystemWouldYouLikeToEnrollYourFingerprintNow, Me.lblHeader, True)
        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub

    Private Sub frmFingerPrintRegistration_Load(ByVal sender As System.Object, ByVal e As EventArgs) Handles MyBase.Load
        Try
            Log.WriteLine("Loading Fingerprint Registration Confirmation Form")
            ' globalClass is created on demand so the resize below can run even if no earlier code
            ' set it up.
            If globalClass Is Nothing Then
                globalClass = New Globals()
            End If
            globalClass.ResizeFormControls(Me, 16.0!)

        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub
#End Region

    Private Sub cmdYes_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdYes.Click
        Try
            FingerPrintRegConfirmForm = Nothing
            Me.DialogResult = Windows.Forms.DialogResult.Yes
            Me.Close()
        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub

    ''' <summary>
    ''' This has no Handles clause, so it runs only when KeyUp sees Escape; setting DialogResult
    ''' alone ends a modal dialog without calling Close.
    ''' </summary>
    Private Sub cmdNo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            FingerPrintRegConfirmForm = Nothing
            Me.DialogResult = Windows.Forms.DialogResult.No
        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub

    Private Sub frmFingerPrintRegConfirm_KeyUp(sender As Object, e As KeyEventArgs) Handles Me.KeyUp
        Try
            FingerPrintRegConfirmForm = Nothing
            If e.KeyValue = Keys.Enter Then
                ' Nothing is passed as the event args because cmdYes_Click never reads them.
                Me.cmdYes_Click(sender, Nothing)
            ElseIf e.KeyValue = Keys.Escape Then
                Me.cmdNo_Click(sender, Nothing)
            End If
        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub

    Private Sub cmdTryAgain_Click(sender As Object, e As EventArgs) Handles cmdTryAgain.Click
        Try
            FingerPrintRegConfirmForm = Nothing
            Me.DialogResult = Windows.Forms.DialogResult.Cancel
            Me.Close()
        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub
End Class
