' Runs the registration screen that shows this machine's hardware identifier and checks an
' activation code typed on an on-screen keyboard. Load fills the identifier from GetHardwareID and
' lays out the buttons and keyboard panel. cmdOK_Click validates the code and derives an
' expiration value from it. It then stores both values in the machine registry and reports
' success, or tells the user to rerun with administrator rights. Closing the form ends the whole
' application unless it was opened on top of AdminForm or the application has already finished
' loading.
Imports Microsoft.VisualBasic.Logging
Imports ElreVex.GlobalMessages
Imports HelperLibrary.Keyboard

Public Class frmRegistration

    Private blnShiftOn As Boolean = False

    Private Sub frmRegistration_FormClosing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        Try
            ' The double negative reads as "AdminForm Is Nothing", so closing shuts down the
            ' application only when no admin session launched this form and the main application
            ' is not yet loaded.
            If Not g_blnAppLoaded AndAlso Not AdminForm IsNot Nothing Then
                ApplicationExit()
            End If
        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub

    Private Sub frmRegistration_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        Try
            ' This runs on every activation, so button captions are reapplied each time the form
            ' regains focus.
            ApplySettings(ButtonMessages.Exit_, cmdExit, True)
            ApplySettings(ButtonMessages.OK, cmdOK, True)
            ApplySettings(ButtonMessages.Cancel, cmdCancel, True)

        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub

    Private Sub frmRegistration_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            If globalClass Is Nothing Then
                globalClass = New Globals()
            End If

            globalClass.ResizeFormControls(Me, 16.0F)

            ' Cancel is offered only when an admin form exists to return to; otherwise the user
            ' can only activate or exit.
            If AdminForm IsNot Nothing Then
                cmdCancel.Visible = True
            Else
                cmdCancel.Visible = False
            End If

            Dim strHardwareID As String = GetHardwareID()
            txtRegistrationCode.Text = strHardwareID

            ' OK sits 5 pixels from the right edge, and Cancel sits immediately left of it with a
            ' 5 pixel gap, since the extra 10 includes OK's 5 pixel margin.
            cmdOK.Left = Width - cmdOK.Width - 5
            cmdCancel.Left = Width - cmdOK.Width - cmdCancel.Width - 10
            cmdExit.Left = 5

            ResizePanel()

            panelKeyBoard.Visible = True
            txtActivationCode.Focus()
        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Each hardware query has its own Try, so a failing source contributes an empty string instead
    ''' of losing the others.
    ''' </summary>
    Public Shared Function GetHardwareID() As String
        Dim hwCPUID As String = String.Empty, hwHDDSerial As String = String.Empty, hwMacAddress As String = String.Empty
        Try
            hwCPUID = HelperLibrary.HardwareInfo.GetCPUID(True)
        Catch ex As Exception
            Log.WriteLine(ex)
        End Try

        Try
            hwHDDSerial = HelperLibrary.HardwareInfo.GetHardDiskSerial(True)
        Catch ex As Exception
            Log.WriteLine(ex)
        End Try

        Try
            hwMacAddress = HelperLibrary.HardwareInfo.GetMacAddress(True, System.Net.NetworkInformation.OperationalStatus.Up)
        Catch ex As Exception
            Log.WriteLine(ex)
        End Try

        ' Removing every "-" and every "0" before uppercasing means, for example, parts "ab-0c"
        ' and "10f" combine to "ABC1F".
        Return String.Format("{0}{1}{2}", hwCPUID, hwHDDSerial, hwMacAddress).Replace("-",
                                            String.Empty).Replace("0", String.Empty).ToUpper()
    End Function

    Private Sub cmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOK.Click
        Try
            If CheckActivation(UCase(txtRegistrationCode.Text), UCase(txtActivationCode.Text)) Then
                Dim activationInfo As String = DecodeActivationCode(txtActivationCode.Text)
                Dim activationExpiration = ""

                ' The text after the first "|" is the expiration field; without a "|", InStr gives
                ' 0 and the whole string is used. Any value other than " NO", including its
                ' leading space, is treated as a day count.
                If Mid(activationInfo, InStr(activationInfo, "|") + 1) <> " NO" Then
                    ' For example, a field of "30" adds 30 days to the current date and formats
                    ' the result as a short date string.
                    activationExpiration = FormatDateTime(DateAdd(DateInterval.Day, Mid(activationInfo,
                        InStr(activationInfo, "|") + 1), Now), DateFormat.ShortDate)
                Else
                    activationExpiration = "NO"
                End If

                Dim activationCode As String = CreateActivationCode(activationExpiration)

                Try
                    ' Both registry writes need write access to HKEY_LOCAL_MACHINE, so a failure
                    ' here lands in the Catch below.
                    Microsoft.Win32.Registry.SetValue("HKEY_LOCAL_MACHINE\Software\Microsoft\Windows\CurrentVersion", "Information", txtActivationCode.Text)
                    Microsoft.Win32.Registry.SetValue("HKEY_LOCAL_MACHINE\Software\Microsoft\Windows\CurrentVersion", "Code", activationCode)
                Catch ex As Exception
                    Log.WriteLine(ex)
                    ' A primary screen narrower than 1280 pixels, for example 1024 / 320 = 3.2,
                    ' gets a font 3 points smaller so the long message fits.
                    If Screen.PrimaryScreen.Bounds.Width / 320 < 4 Then
                        lblError.Font = New Font(Font.Name, lblError.Font.Size - 3, FontStyle.Regular)
                    End If
                    lblError.Text = "The EIOBoard Kiosk must be run as an Administrator to save changes. Please exit the program and restart it as an Administrator. If you need assistance, please contact support at support@vendor.example or 555-0100."
                    lblError.Show()
                    ' Leaving here skips the success message and keeps OK enabled, so the user can
                    ' retry after restarting.
                    Exit Sub
                End Try

                lblError.Text = "Activation Verification Successful.  Press Exit to exit EIOBoard Kiosk, then restart the application."
                lblError.Show()

                ' After a successful activation, OK and Cancel are removed so the code cannot be
                ' submitted again or the form dismissed without exiting.
                cmdOK.Enabled = False
                cmdCancel.Visible = False

                Try
                    Dim psi = New ProcessStartInfo()
                    psi.FileName = "regsave.exe"
                    psi.WorkingDirectory = "\windows"
                    psi.Arguments = "-s"
                    ' Any failure to launch this process is only logged and does not undo the
                    ' success message.
                    Process.Start(psi)
                Catch ex As Exception
                    Log.WriteLine(ex)
                End Try
            Else
                ApplySettings(LabelMessages.InvalidActivationCodeEntered, lblError, True)
                lblError.Show()
            End If

        Catch ex As Exception
            Log.WriteLine(ex)
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    Private Sub cmdExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdExit.Click
        Try
            ApplicationExit()
        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub

    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        Try
            Me.Close()
        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub

    Private Sub ResizePanel()
        panelKeyBoard.Width = Me.Width - 10
        ' The panel fills the space between the activation box and lblError. For example, a box at
        ' top 100 with height 30 and lblError at 400 gives a panel top of 135, a height of 255 and
        ' a bottom edge at 390.
        panelKeyBoard.Height = (lblError.Top) - (txtActivationCode.Top + txtActivationCode.Height + 15)
        panelKeyBoard.Left = 5
        panelKeyBoard.Top = txtActivationCode.Top + txtActivationCode.Height + 5

        lblError.Width = Me.Width
        lblError.Location = New Point(0, lblError.Location.Y)
    End Sub

    Private Sub keyboardControl_KeyboardKeyClick(ByVal sender As Object, ByVal e As KeyboardEventArgs) Handles keyboardControl.KeyboardKeyClick
        Try
            With e
                If Not .KeyboardKey Is Nothing Then
                    If Not .KeyboardKey.Enabled Then Return
                    If Not .KeyboardKey.KeyType = KeyboardControl.AdvancedKeyType.Key Then Return
                    ' SendKeys delivers input to whichever control has focus, so focus is moved to
                    ' the activation box before sending.
                    If Not txtActivationCode.Focused Then
                        txtActivationCode.Focus()
                    End If
                    ' A key whose value is "Clear" in any letter case empties the box instead of
                    ' typing text.
                    If String.Compare(.KeyboardKey.Value, "Clear", True) = 0 Then
                        txtActivationCode.ResetText()
                    Else
                        ' Shift or Caps Lock selects the upper-case pair, preferring the key's
                        ' value and falling back to its display text; SendKeys treats characters
                        ' such as +, ^, % and braces as special sequences.
                        If keyboardControl.IsShiftPressed OrElse keyboardControl.IsCapsLockPressed Then
                            If Not String.IsNullOrEmpty(.KeyboardKey.UpperValue) Then
                                SendKeys.Send(.KeyboardKey.UpperValue)
                            ElseIf Not String.IsNullOrEmpty(.KeyboardKey.UpperText) Then
                                SendKeys.Send(.KeyboardKey.UpperText)
                            End If
                        Else
                            If Not String.IsNullOrEmpty(.KeyboardKey.Value) Then
                                SendKeys.Send(.KeyboardKey.Value)
                            ElseIf Not String.IsNullOrEmpty(.KeyboardKey.Text) Then
                                SendKeys.Send(.KeyboardKey.Text)
                            End If
                        End If
                    End If
                End If
            End With
        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub
End Class
