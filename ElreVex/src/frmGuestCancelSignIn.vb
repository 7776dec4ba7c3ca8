''' <summary>
''' Shows the screen for a cancelled sign-in after a failed screening, and sends an alert email when
''' one is configured. On load it plays a sound, applies font sizing and localized text, and may
''' queue an "EXEC eb_SendEmail" statement built from AlertMessage to run asynchronously. Pressing
''' cancel, or letting the base-class countdown time out, records a screening-fail status through
''' frmGuestConfirmation. It picks the guest or staff status from the current user. It then closes
''' the shared global sign-in forms, logs off and returns to the default main screen. The Back
''' button hands control to the shared guest back-button handler instead.
''' </summary>
Public Class frmGuestCancelSignIn
    Inherits frmGuestBase
#Region "Private and Public Variables"
    Public Property HideBackButton As Boolean = False
    ''' <summary>
    ''' Must be set before Load runs, because Load passes it through InsertNewLine and sends the
    ''' result as the email body.
    ''' </summary>
    Public Property AlertMessage As String = Nothing
#End Region

    Private Sub frmGuestCancelSignIn_Activated(sender As Object, e As EventArgs) Handles MyBase.Activated
    End Sub

    Private Sub frmGuestCancelSignIn_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' The sound only plays when failed-sign-in sounds are enabled; otherwise the form appears
        ' silently.
        If g_playSoundOnFailedSignIn Then
            If Dir(g_CustomSoundOnFailedSignInPath) IsNot "" Then
                My.Computer.Audio.Play(g_CustomSoundOnFailedSignInPath)
            Else
                Beep()
            End If
        End If
        'Set double buffered to with true to remove flickering of text
        Me.DoubleBuffered = True

        ' Size fonts
        globalClass.ResizeFormControls(Me, 16.0F)

        ' Apply Localization
        ApplySettings(GlobalMessages.ButtonMessages.GuestCancelSignInOK, GuestCancelSignInForm.btnCancelSignIn, True)

        ' No alert is sent when the connection was interrupted or no alert address is configured,
        ' but the form still shows and the cancel flow is unchanged.
        If Not g_ConnectionInteruption Then
            If Not String.IsNullOrWhiteSpace(g_ScreeningAlertEmail) Then
                ' Insert new lines if necessary to make sure the email is readable
                AlertMessage = InsertNewLine(AlertMessage)

                ' Send an email if necessary
                g_strSQL = "EXEC eb_SendEmail "
                ' The address and alert text go through DBIn before being joined into the
                ' statement, while the subject and sender are fixed literals.
                g_strSQL += "@EmailAddress = " & o.DataAccess.DBIn(g_ScreeningAlertEmail, False, False, False, False) & ", "
                g_strSQL += "@Subject = " & "'Screening Question Failed'" & ", "
                g_strSQL += "@EmailBody = " & o.DataAccess.DBIn(AlertMessage, False, False, False, False) & ", "
                g_strSQL += "@FromName = " & "'Sytaria Screening Alert'" & ", "
                g_strSQL += "@FromAddress = " & "'noreply@sytaria.example'"
                ' The optional @UserSys argument is added only when an admin user is known, and
                ' either branch ends the statement with a semicolon.
                If g_adminUser IsNot Nothing Then
                    g_strSQL += ", "
                    g_strSQL += "@UserSys = " & g_adminUser.UserSys & ";"
                Else
                    g_strSQL += ";"
                End If

                ' The full statement is written to the log before the asynchronous call, so it is
                ' recorded whatever the send's outcome.
                Log.WriteLine("Sending email alert for cancelled sign in. SQL:")
                Log.WriteLine(g_strSQL)
                o.DataAccess.ExecuteSQLFromWeb_Async(g_strSQL)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Records the failed-screening outcome with the guest or staff fail status, depending on the
    ''' current user, before tearing down the session.
    ''' </summary>
    Private Sub btnCancelSignIn_Click(sender As Object, e As EventArgs) Handles btnCancelSignIn.Click
        If o.CurrentUser.Guest Then
            frmGuestConfirmation.cmdConfirm_Click(Me, e, g_ScreeningFailStatusSysGuest, True)
        Else
            frmGuestConfirmation.cmdConfirm_Click(Me, e, g_ScreeningFailStatusSysStaff, True)
        End If
        GuestLogOff()
    End Sub

    ''' <summary>
    ''' Closes each shared sign-in form that is still open and sets its global reference to Nothing,
    ''' so the next session creates fresh instances; for the forms wrapped in Try, a close failure
    ''' is logged and the rest still close.
    ''' </summary>
    Private Sub GuestLogOff()
        ' First Close all Forms on Stack and unload them
        If AssignIDForm IsNot Nothing Then
            Try
                AssignIDForm.Close()
                AssignIDForm = Nothing
            Catch ex As Exception
                Log.WriteLine(ex)
            End Try
        End If

        If GuestToSeeForm IsNot Nothing Then
            Try
                GuestToSeeForm.Close()
                GuestToSeeForm = Nothing
            Catch ex As Exception
                Log.WriteLine(ex)
            End Try
        End If

        If GuestCompanyForm IsNot Nothing Then
            Try
                GuestCompanyForm.Close()
                GuestCompanyForm = Nothing
            Catch ex As Exception
                Log.WriteLine(ex)
            End Try
        End If

        If GuestSignInForm IsNot Nothing Then
            Try
                GuestSignInForm.Close()
                GuestSignInForm = Nothing
            Catch ex As Exception
                Log.WriteLine(ex)
            End Try
        End If

        If GuestSignOutForm IsNot Nothing Then
            Try
                GuestSignOutForm.Close()
                GuestSignOutForm = Nothing
            Catch ex As Exception
                Log.WriteLine(ex)
            End Try
        End If

        ' <CP:6480>
        If GuestLoginForm IsNot Nothing AndAlso g_StartUpForm <> "Guest Login" AndAlso g_StartUpForm <> "Visitor Login" Then
            ' The guest login form stays open when the start-up form setting is "Guest Login" or
            ' "Visitor Login".
            Try
                GuestLoginForm.Close()
                GuestLoginForm = Nothing
            Catch ex As Exception
                Log.WriteLine(ex)
            End Try
        End If
        ' </CP:6480>

        If EmployeeLoginForm IsNot Nothing Then
            EmployeeLoginForm.Close()
            EmployeeLoginForm = Nothing
        End If

        If GuestQuestionTemperatureForm IsNot Nothing Then
            Try
                GuestQuestionTemperatureForm.Close()
                GuestQuestionTemperatureForm = Nothing
            Catch ex As Exception
                Log.WriteLine(ex)
            End Try
        End If

        ' Log-off and the main screen come only after the other forms are closed, and this form's
        ' own global reference is cleared last.
        LogOff(True)

        ShowDefaultMainScreen(False, False, Me, False)
        GuestCancelSignInForm = Nothing
    End Sub

    Private Sub btnBack_Click(sender As Object, e As EventArgs) Handles btnBack.Click
        ' call form base button handler for forms
        o.LoadForm.GuestBackButton(False, Me)
    End Sub

    ''' <summary>
    ''' Timing out takes the same path as pressing cancel, so an unattended screen still records the
    ''' fail status and logs off.
    ''' </summary>
    Private Sub HandleTimeOut() Handles MyBase.TimeOut
        ' If the timer goes off 
        btnCancelSignIn_Click(Me, EventArgs.Empty)
    End Sub

    Protected Overrides Sub ResetTimer()
        lblTimer.Text = Convert.ToInt32(g_GuestCancelTimeout).ToString()
    End Sub

    ''' <summary>
    ''' A zero or negative g_GuestCancelTimeout hides the countdown label and disables the timer,
    ''' leaving the form waiting for a button press.
    ''' </summary>
    Protected Overrides Sub StartTimer()
        If g_GuestCancelTimeout > 0 Then
            lblTimer.Text = Convert.ToInt32(g_GuestCancelTimeout).ToString()
            lblTimer.Visible = True
            Me.timer.Enabled = True
        Else
            lblTimer.Visible = False
            Me.timer.Enabled = False
        End If
    End Sub
End Class
