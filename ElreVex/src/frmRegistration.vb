' Registers a kiosk by matching an entered activation code against a code built from this
' machine's hardware. On load, the form fills the registration code from GetHardwareID and sizes
' an on-screen keyboard panel that types into the activation box. On OK, CheckActivation validates
' the pair, and the decoded term becomes an end date that CreateActivationCode turns into a code.
' Both the entered code and that code are saved to the machine registry before the user is told to
' restart. Closing the form ends the application unless it has already loaded or an admin form
' exists.
Imports Microsoft.Win32
Imports System.ComponentModel
Imports HelperLibrary.Keyboard

Public Class frmRegistration

    'This form verifies the registration code. 
    Dim blnShiftOn As Boolean = False

#Region "Form Level Events"
	Private Sub frmRegistration_FormClosing(sender As Object, e As CancelEventArgs) Handles Me.Closing
		Try
			' Only a form opened before the application finished loading, with no admin form,
			' shuts the whole program down on close.
			If Not Main.g_blnAppLoaded AndAlso Main.AdminForm Is Nothing Then
                Main.ApplicationExit()
			End If
		Catch ex As Exception
			Log.WriteLine(ex)
		End Try
	End Sub
	Private Sub frmRegistration_Activated(sender As System.Object, e As System.EventArgs) Handles Me.Activated
		Try

			GlobalMessages.ApplySettings(GlobalMessages.ButtonMessages.Exit_, cmdExit, True)
			GlobalMessages.ApplySettings(GlobalMessages.ButtonMessages.OK, cmdOK, True)
			GlobalMessages.ApplySettings(GlobalMessages.ButtonMessages.Cancel, cmdCancel, True)

		Catch ex As Exception
			Log.WriteLine(ex)
		End Try
	End Sub
	Private Sub frmRegistration_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
		Try
			If Main.globalClass Is Nothing Then Main.globalClass = New Globals
			globalClass.ResizeFormControls(Me, 16.0F)
			' Cancel is only offered when an admin form exists; otherwise Exit is the only way
			' out.
			If Not AdminForm Is Nothing Then
				cmdCancel.Visible = True
			Else
				cmdCancel.Visible = False
			End If
			' The registration code shown is derived from hardware, not entered, so it is the same
			' on each load for an unchanged machine.
			Dim sReg As String = GetHardwareID()
			txtRegistrationCode.Text = sReg

			' OK is pinned 5 pixels from the right edge and Cancel sits 5 pixels left of it; Exit
			' stays at the left.
			cmdOK.Left = Me.Width - cmdOK.Width - 5
			cmdCancel.Left = Me.Width - cmdOK.Width - cmdCancel.Width - 10

			cmdExit.Left = 5
			ResizePanel()
			panelKeyBoard.Visible = True
			txtActivationCode.Focus()
		Catch ex As Exception
			Log.WriteLine(ex)
		End Try
	End Sub
#End Region
	''' <summary>
	''' Each hardware part is read in its own Try, so one failed read leaves only that part empty
	''' rather than losing the whole ID.
	''' </summary>
	Public Shared Function GetHardwareID() As String
		Dim sCPU As String = String.Empty
		Dim sHDD As String = String.Empty
		Dim sMAC As String = String.Empty

		Try
			sCPU = HelperLibrary.HardwareInfo.GetCPUID(True)
		Catch ex As Exception
			Log.WriteLine(ex)
		End Try

		Try
			sHDD = HelperLibrary.HardwareInfo.GetHardDiskSerial(True)
		Catch ex As Exception
			Log.WriteLine(ex)
		End Try

		Try
			sMAC = HelperLibrary.HardwareInfo.GetMacAddress(True, System.Net.NetworkInformation.OperationalStatus.Up)
		Catch ex As Exception
			Log.WriteLine(ex)
		End Try

		' Hyphens and every zero digit are stripped before upper-casing, so a combined "0a-1b"
		' becomes "A1B".
		Return String.Format("{0}{1}{2}", sCPU, sHDD, sMAC) _
			.Replace("-", String.Empty) _
			.Replace("0", String.Empty) _
			.ToUpper
	End Function

	Private Sub cmdOK_Click(sender As System.Object, e As System.EventArgs) Handles cmdOK.Click
		Try
			Dim EndDate As String
			Dim AdvSelection As String
			' Both codes are upper-cased before checking, so letter case typed on the keyboard
			' does not matter.
			If CheckActivation(UCase(txtRegistrationCode.Text), UCase(txtActivationCode.Text)) = True Then
				AdvSelection = DecodeActivationCode(txtActivationCode.Text)
				' The text after the first "|" is either " NO", meaning no end date, or a day
				' count: "|30" gives today plus 30 days as a short date.
				If Mid(AdvSelection, InStr(AdvSelection, "|") + 1) <> " NO" Then
					EndDate = FormatDateTime(DateAdd(DateInterval.Day, _
					CDbl(Mid(AdvSelection, InStr(AdvSelection, "|") + 1)), Now), DateFormat.ShortDate)
				Else
					EndDate = "NO"
				End If
				Dim Code As String
				Code = CreateActivationCode(EndDate)
				Try
					' Writing under HKEY_LOCAL_MACHINE needs administrator rights; a failure here
					' shows the error text and stops before success is reported.
					Registry.SetValue("HKEY_LOCAL_MACHINE\Software\Microsoft\Windows\CurrentVersion", "Information", txtActivationCode.Text)
					Registry.SetValue("HKEY_LOCAL_MACHINE\Software\Microsoft\Windows\CurrentVersion", "Code", Code)
				Catch ex As Exception
					Log.WriteLine(ex)
					' A primary screen under 1280 pixels wide gets a 3-point smaller font so the
					' long message fits.
					If (Screen.PrimaryScreen.Bounds.Width / 320) < 4 Then  'Checks to see if the screen is the CDU screen
						lblError.Font = New Font(Font.Name, lblError.Font.Size - 3, FontStyle.Regular)
					End If
					lblError.Text = "The Kiosk must be run as an Administrator to save changes. Please exit the program and restart it as an Administrator. If you need assistance, please contact Sytaria at support@vendor.example or 555.010.0100."
					
					lblError.Show()
					Exit Sub
				End Try

				lblError.Text = "Activation Verification Successful.  Press Exit to exit the Kiosk, then restart the application."
				lblError.Show()
				' OK is disabled and Cancel hidden after success, leaving Exit as the only action.
				cmdOK.Enabled = False
				cmdCancel.Visible = False
				Try
					Dim psi As New ProcessStartInfo
					' The external save command is started from the \windows folder with "-s"; a
					' failure to start it is only logged.
					psi.FileName = "regsave.exe"
					psi.WorkingDirectory = "\windows"
					psi.Arguments = "-s"
					Process.Start(psi)
				Catch ex As Exception
					Log.WriteLine(ex)

				End Try
			Else
				GlobalMessages.ApplySettings(GlobalMessages.LabelMessages.InvalidActivationCodeEntered, lblError, True)
				lblError.Show()
			End If
		Catch ex As Exception
			Log.WriteLine(ex)
			MessageBox.Show(ex.Message)
		End Try
	End Sub

    Private Sub cmdExit_Click(sender As System.Object, e As System.EventArgs) Handles cmdExit.Click
        Try
            Main.ApplicationExit()

        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub

    Private Sub cmdCancel_Click(sender As System.Object, e As System.EventArgs) Handles cmdCancel.Click
        Try
            Close()
        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub

#Region "Keyboard Related"
    'Resizing form controls 
    Private Sub ResizePanel()
        panelKeyBoard.Width = Me.Width - 10
        ' The keyboard fills the gap between the activation box and the error label, leaving 15
        ' pixels of margin.
        panelKeyBoard.Height = lblError.Top - (txtActivationCode.Top + txtActivationCode.Height + 15)
        panelKeyBoard.Left = 5
        panelKeyBoard.Top = txtActivationCode.Top + txtActivationCode.Height + 5

        lblError.Width = Me.Width
        lblError.Location = New Point(0, lblError.Location.Y)
    End Sub


    Private Sub keyboardControl_KeyboardKeyClick(sender As Object, e As KeyboardEventArgs) Handles keyboardControl.KeyboardKeyClick
        Try
            ' Only enabled plain keys are handled; keys with an advanced type are ignored here.
            If e.KeyboardKey IsNot Nothing AndAlso _
            e.KeyboardKey.Enabled AndAlso _
            e.KeyboardKey.KeyType = KeyboardControl.AdvancedKeyType.None Then
                ' Focus is moved to the activation box first because the keystrokes are sent to
                ' whichever control has focus.
                If Not txtActivationCode.Focused Then txtActivationCode.Focus()
                ' A key whose value is "Clear", in any case, empties the box instead of typing.
                If String.Compare(e.KeyboardKey.Value, "Clear", True) = 0 Then
                    txtActivationCode.ResetText()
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
