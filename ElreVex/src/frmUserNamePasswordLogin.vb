Imports DAEIOBoard.BasicData
Imports HelperLibrary
Imports HelperLibrary.Keyboard

''' <summary>
''' Asks for a user name and password. With FormType CardLogin the badge in CardID is then
''' stored as that user's ID, so the badge logs the user in from now on. The result is OK once
''' the badge is stored.
''' </summary>
Public Class frmUserNamePasswordLogin

#Region "Variables"

    ''' <summary>
    ''' The caller sets this before showing the form. Only CardLogin picks the badge prompt on
    ''' activation and stores the badge on OK; any other value just checks the login.
    ''' </summary>
    Public FormType As Integer = frmUserNamePasswordType.CardLogin
    ''' <summary>
    ''' A blank or all-space value skips the badge update, yet OK still closes with an OK result.
    ''' </summary>
    Public CardID As String = ""

    ''' <summary>
    ''' The text box that on-screen keys act on; focus changes update it, so typing follows the last
    ''' box tapped.
    ''' </summary>
    Private keyboardFocus As TextBox

#End Region

#Region "Form Level Events"

    Private Sub frmUserNamePasswordLogin_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            Log.WriteLine("Loading UserNamePasswordLogin Form")
            globalClass.ResizeFormControls(Me, 16)
            Main.o.LoadForm.MainBackground(Me)

            lblError.Text = String.Empty
            ' Keyboard input starts in the user name box until another box takes focus.
            keyboardFocus = txtUserName
            panelKeyBoard.Visible = True
            txtUserName.Focus()
        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub

    ''' <summary>
    ''' The prompt is chosen on every activation, so FormType must be set before the form is first
    ''' shown.
    ''' </summary>
    Private Sub frmUserNamePasswordLogin_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        Try
            If FormType = frmUserNamePasswordType.CardLogin Then
                GlobalMessages.ApplySettings(GlobalMessages.LabelMessages.PleaseEnterYourUsernameAndPasswordToAssociateWithThisBadge, lblMessage, True)
            Else
                GlobalMessages.ApplySettings(GlobalMessages.LabelMessages.PleaseEnterYourUsernameAndPassword, lblMessage, True)
            End If
            GlobalMessages.ApplySettings(GlobalMessages.LabelMessages.UserName, lblUserName, True)
            GlobalMessages.ApplySettings(GlobalMessages.LabelMessages.Password, lblPassword, True)
            GlobalMessages.ApplySettings(GlobalMessages.ButtonMessages.OK, cmdOK, True)
            GlobalMessages.ApplySettings(GlobalMessages.ButtonMessages.Cancel, cmdCancel, True)
            GlobalMessages.ApplySettings(GlobalMessages.CustomControls.Keyboard, keyboardControl)
        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub

#End Region

#Region "Buttons"

    ''' <summary>
    ''' Steps run in order: both fields filled, credentials accepted, then, with CardLogin, the
    ''' badge stored. Any exception is logged and shown as a connection error, and the form stays
    ''' open.
    ''' </summary>
    Private Sub cmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOK.Click
        Try
            ' Only the user name is trimmed, so a password made only of spaces counts as entered.
            If Trim(txtUserName.Text) = "" OrElse txtPassword.Text = "" Then
                GlobalMessages.ApplySettings(GlobalMessages.LabelMessages.PleaseEnterYourUsernameAndPassword, lblError, True)
                Exit Sub
            End If

            Dim user As BDLoginCheck = daBoard.LoginCheck(Trim(txtUserName.Text), txtPassword.Text, 0).ToList(Of BDLoginCheck).FirstOrDefault
            ' No result, or a UserSys of zero or less, counts as a refusal; the password is
            ' cleared for a retry and the user name is kept.
            If user Is Nothing OrElse user.UserSys <= 0 Then
                GlobalMessages.ApplySettings(GlobalMessages.LabelMessages.UserIsNotAuthorizedToLogin, lblError, True)
                txtPassword.Text = ""
                Exit Sub
            End If

            If FormType = frmUserNamePasswordType.CardLogin AndAlso Trim(CardID) <> "" Then
                g_strSQL = "EXEC eb_UpdateUserID "
                g_strSQL = g_strSQL & "@UserSys = " & o.DataAccess.DBInNum(user.UserSys) & ", "
                g_strSQL = g_strSQL & "@UserID = " & o.DataAccess.DBIn(Trim(CardID))
                ' No data set fails; no table passes. The first table is read from its first row,
                ' so an empty table throws there and shows the connection message.
                Dim ds As DataSet = o.DataAccess.LoadSQLFromWeb_Async(g_strSQL)
                ' A count other than 0 means the badge already belongs to another user.
                If ds Is Nothing OrElse (ds.Tables.Count <> 0 AndAlso o.DataAccess.DBOLong(ds.Tables(0).Rows(0)("UserCount")) <> 0) Then
                    GlobalMessages.ApplySettings(GlobalMessages.LabelMessages.SorryThatIDIsNotValid, lblError, True)
                    Exit Sub
                End If
            End If

            ' DialogResult is set before Close so the code that showed the dialog reads OK.
            Me.DialogResult = Windows.Forms.DialogResult.OK
            UsernamePasswordLoginForm = Nothing
            Me.Close()
        Catch ex As Exception
            Log.WriteLine(ex)
            GlobalMessages.ApplySettings(GlobalMessages.LabelMessages.UnableToConnectToTheServerPleaseCheckYourConnectionSettings, lblError, True)
        End Try
    End Sub

    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        Try
            ' Cancel also clears the shared UsernamePasswordLoginForm reference, as OK does.
            Me.DialogResult = Windows.Forms.DialogResult.Cancel
            UsernamePasswordLoginForm = Nothing
            Me.Close()
        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub

#End Region

#Region "Keyboard Related"

    Private Sub txtGeneral_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtUserName.GotFocus, txtPassword.GotFocus
        keyboardFocus = CType(sender, TextBox)
    End Sub

    ''' <summary>
    ''' Only enabled plain keys with no advanced type are acted on. Focus goes back to the tracked
    ''' box first, and a key whose value is Clear, in any case, empties that box instead of being
    ''' sent.
    ''' </summary>
    Private Sub keyboardControl_KeyboardKeyClick(sender As Object, e As KeyboardEventArgs) Handles keyboardControl.KeyboardKeyClick
        Try
            If e.KeyboardKey IsNot Nothing AndAlso
            e.KeyboardKey.Enabled AndAlso
            e.KeyboardKey.KeyType = KeyboardControl.AdvancedKeyType.None Then
                ' Falls back to the user name box if no box has been focused yet.
                If keyboardFocus Is Nothing Then keyboardFocus = txtUserName
                If Not keyboardFocus.Focused Then keyboardFocus.Focus()
                If String.Compare(e.KeyboardKey.Value, "Clear", True) = 0 Then
                    keyboardFocus.ResetText()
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
