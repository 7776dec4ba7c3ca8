Imports HelperLibrary.Keyboard

''' <summary>
''' Employee login: the user ID is typed on the on-screen keyboard, then the PIN when one is
''' required. The same form serves the lock screen (UnlockScreen) and resource scheduling
''' (ResourceScheduling), as set in EmployeeLoginScreen.
''' </summary>
Public Class frmEmployeeLogin

#Region "Variables"

    ''' <summary>
    ''' This value chooses what Back does. The default returns to the main screen, and any other
    ''' screen just closes this form.
    ''' </summary>
    Public EmployeeLoginScreen As EmployeeLoginScreens = EmployeeLoginScreens.EmployeeLoginScreen
    ''' <summary>
    ''' True while txtUserID holds the PIN of the ID kept in strUserID.
    ''' </summary>
    Public blnEnterPINMode As Boolean = False
    ''' <summary>
    ''' Set by a badge read that needs a PIN: the next login asks for the PIN of the ID in txtUserID.
    ''' </summary>
    Public blnRequestPINForExternalLogin As Boolean = False

    ''' <summary>
    ''' This holds the trimmed ID from the first step while txtUserID is reused for the PIN.
    ''' SetUserIDMode clears it.
    ''' </summary>
    Private strUserID As String = ""

#End Region

#Region "Form Level Events"

    Private Sub frmEmployeeLogin_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            Log.WriteLine(Globals.MsgLoadEmployeeLoginForm)
            globalClass.ResizeFormControls(Me, 16)
            Main.o.LoadForm.MainBackground(Me)

            GlobalMessages.ApplySettings(GlobalMessages.LabelMessages.PleaseEnterYourUserID, lblErrorMessage, True)
            ' The form always starts at the ID step with the full keyboard.
            SetUserIDMode()
            PanelKeyboard.Visible = True
        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub

    Public Sub frmEmployeeLogin_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        Try
            GlobalMessages.ApplySettings(GlobalMessages.ButtonMessages.Login, cmdLogin, True)
            GlobalMessages.ApplySettings(GlobalMessages.ButtonMessages.Back, cmdBack, True)
            GlobalMessages.ApplySettings(GlobalMessages.TextBoxStates.Active, txtUserID)
            GlobalMessages.ApplySettings(GlobalMessages.CustomControls.Keyboard, keyboardControl)

            If txtUserID.Visible Then txtUserID.Focus()
        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub

#End Region

#Region "Login"

    ''' <summary>
    ''' Login takes one or two passes through this handler. The first pass either switches to the
    ''' PIN step and returns, or checks the ID alone or the PIN alone. The second pass checks the ID
    ''' kept in strUserID together with the typed PIN.
    ''' </summary>
    Public Sub cmdLogin_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdLogin.Click
        Dim bLogin As Boolean = False
        Try
            ' Keypad logins may be turned off; a badge that asks for its PIN still gets through.
            If g_blnDisableKeypadLogin AndAlso Not blnRequestPINForExternalLogin AndAlso Not blnEnterPINMode Then
                ShowError(GlobalMessages.LabelMessages.SorryLocalLoginsToThisDeviceHaveBeenDisabled)
                Exit Sub
            End If

            If Not blnEnterPINMode Then
                If Trim(txtUserID.Text) = "" Then
                    ShowError(If(g_blnValidateUserLoginAgainstUserPINOnly, GlobalMessages.LabelMessages.SorryPINCannotBeBlankPleaseEnterAValidPIN, GlobalMessages.LabelMessages.SorryIDCannotBeBlankPleaseEnterAValidID))
                    Exit Sub
                End If

                strUserID = Trim(txtUserID.Text)

                ' The PIN step comes before PIN-only validation. When both settings are on, the
                ' typed value is treated as an ID and a PIN is asked for.
                If g_blnPINRequiredWithUserID OrElse blnRequestPINForExternalLogin Then
                    SetPINMode()
                    Exit Sub
                ElseIf g_blnValidateUserLoginAgainstUserPINOnly Then
                    ' The typed value is the PIN alone.
                    bLogin = CheckLogin("", 0, strUserID, False, True, True)
                Else
                    bLogin = CheckLogin(strUserID, 0, "", False, False, False)
                End If
            Else
                If Trim(txtUserID.Text) = "" Then
                    ShowError(GlobalMessages.LabelMessages.SorryPINCannotBeBlankPleaseEnterAValidPIN)
                    Exit Sub
                End If

                ' The PIN is passed untrimmed, unlike the ID. The badge flag is passed through as
                ' well.
                bLogin = CheckLogin(strUserID, 0, txtUserID.Text, blnRequestPINForExternalLogin, True, False)
            End If
        Catch ex As Exception
            ' Any exception counts as a connection failure. The form returns to the ID step, which
            ' also drops a badge PIN request.
            Log.WriteLine(ex)
            SetUserIDMode()
            ShowError(GlobalMessages.LabelMessages.UnableToConnectToTheServerPleaseCheckYourConnectionSettings)
            Exit Sub
        End Try

        ' Only employees may unlock a locked kiosk.
        If bLogin AndAlso o.CurrentUser.UserTypeSys <> 1 AndAlso frmLocked.IsCurrentInstanceVisible Then
            bLogin = False
            Log.WriteLine("Visitor/Patient login is canceled as the system is locked.")
        End If

        If Not bLogin Then
            ' blnEnterPINMode is read here before SetUserIDMode resets it, so the order matters.
            ' PIN-only validation gives the PIN message, the PIN step gives the ID-and/or-PIN
            ' message, and every other case gives the ID message.
            Dim msg As GlobalMessages.LabelMessages = GlobalMessages.LabelMessages.SorryThatIDIsNotValid
            If g_blnValidateUserLoginAgainstUserPINOnly Then
                msg = GlobalMessages.LabelMessages.SorryThatPINIsNotValid
            ElseIf blnEnterPINMode Then
                msg = GlobalMessages.LabelMessages.SorryThatIDAndOrPINIsNotValid
            End If
            SetUserIDMode()
            ShowError(msg)
            Exit Sub
        End If

        LoginSucceeded()
    End Sub

    ''' <summary>
    ''' Same steps as the main screen takes after a badge login.
    ''' </summary>
    Private Sub LoginSucceeded()
        ' Both flags are cleared first, so the next login on this form starts at the ID step.
        Try
            blnRequestPINForExternalLogin = False
            blnEnterPINMode = False

            ' Unlocking with this setting records the new session's user and session on the lock
            ' form and returns. No other forms are closed.
            If frmLocked.IsCurrentInstanceVisible AndAlso g_ScreenLockingUponUnlockScreenUseAuthUserForAuditTrail Then
                CloseLockAndUnlockScreen()
                o.DataAccess.SetLogginSession()
                frmLocked.UserSys = o.CurrentUser.UserSys
                frmLocked.lngSessionSys = o.CurrentUser.lngSessionSys
                Exit Sub
            End If

            ' After the other forms are closed, a guest without user login goes to guest
            ' confirmation. A resource edit or reservation in progress opens the event form, and a
            ' guest is refused there. Every other login starts a session and opens the logged-in
            ' screen.
            CloseAllFormsAfterLoggingIn(True)

            If o.CurrentUser.Guest AndAlso Not g_GuestUseUserLogin Then
                o.LoadForm.GuestConfirmation(ShouldDoSignIn())
            ElseIf o.CurrentResource.ResourceEventEditInProcess OrElse o.CurrentResource.ResourceReservationInProcess Then
                If o.CurrentUser.Guest Then
                    ShowError(GlobalMessages.LabelMessages.UserIsNotAuthorizedToLogin)
                Else
                    o.LoadForm.AddEditEvent(o.CurrentResource.SelectedResource, o.CurrentResource.SelectedEvent)
                    ClearResource()
                End If
            Else
                o.DataAccess.SetLogginSession()
                o.LoadForm.LoggedIn()
            End If
        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub

    ''' <summary>
    ''' The ID stays in strUserID while the box is cleared and masked. The numeric keypad is shown
    ''' unless the full keyboard is configured for PINs.
    ''' </summary>
    Private Sub SetPINMode()
        blnEnterPINMode = True
        txtUserID.Text = ""
        txtUserID.PasswordChar = "*"c
        If Not g_ShowFullKeyboardForPIN Then keyboardControl.KeyboardType = KeyboardControl.KeyboardTypes.Numeric
        GlobalMessages.ApplySettings(GlobalMessages.LabelMessages.PleaseEnterYourPIN, lblErrorMessage, True)
        lblErrorMessage.Visible = True
        txtUserID.Focus()
    End Sub

    ''' <summary>
    ''' This resets every piece of step state, including a pending badge PIN request, so any failure
    ''' or Back starts over from a blank ID.
    ''' </summary>
    Private Sub SetUserIDMode()
        blnEnterPINMode = False
        blnRequestPINForExternalLogin = False
        strUserID = ""
        txtUserID.Text = ""
        txtUserID.PasswordChar = Nothing
        keyboardControl.KeyboardType = KeyboardControl.KeyboardTypes.Full
    End Sub

    Private Sub ShowError(ByVal msg As GlobalMessages.LabelMessages)
        GlobalMessages.ApplySettings(msg, lblErrorMessage, True)
        lblErrorMessage.Visible = True
        ' Focus returns only to a visible box, because focusing a hidden control has no effect.
        If txtUserID.Visible Then txtUserID.Focus()
    End Sub

#End Region

#Region "Buttons"

    Private Sub cmdBack_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdBack.Click
        Try
            SetUserIDMode()
            ' The lock screen and the event details stay where they were.
            If EmployeeLoginScreen = EmployeeLoginScreens.EmployeeLoginScreen Then
                EmployeeLoginForm = Nothing
                ShowDefaultMainScreen(False, False, Me)
            Else
                Me.Close()
            End If
        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub

    Private Sub txtUserID_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtUserID.KeyPress
        Try
            ' Enter runs the same path as the Login button. Handled stops the carriage return from
            ' reaching the box.
            If e.KeyChar = Chr(13) Then
                e.Handled = True
                cmdLogin_Click(sender, EventArgs.Empty)
            End If
        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub

#End Region

#Region "Keyboard Related"

    Private Sub keyboardControl_KeyboardKeyClick(sender As Object, e As KeyboardEventArgs) Handles keyboardControl.KeyboardKeyClick
        Try
            ' Only enabled keys of type None are handled here. The text box takes focus before
            ' anything is sent, and the Clear key empties it and returns without sending a
            ' keystroke.
            If e.KeyboardKey IsNot Nothing AndAlso
            e.KeyboardKey.Enabled AndAlso
            e.KeyboardKey.KeyType = KeyboardControl.AdvancedKeyType.None Then
                If Not txtUserID.Focused Then txtUserID.Focus()
                If String.Compare(e.KeyboardKey.Value, "Clear", True) = 0 Then
                    txtUserID.ResetText()
                    Return
                End If
                HelperMethods.SendKeyStrokes(Me.keyboardControl, e.KeyboardKey)
            End If
        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub

#End Region

End Class
