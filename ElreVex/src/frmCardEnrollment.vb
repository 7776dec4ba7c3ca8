''' <summary>
''' Assigns a badge to a user. The main screen hands every card read to CardCaptured while this
''' form is open (COM mode Enrollment); the badge is stored as the selected user's ID.
''' </summary>
Public Class frmCardEnrollment

    ''' <summary>
    ''' This filter must be set before Load, since LoadUsersCombo reads it there. When it is 0 or
    ''' less, the list is not filtered.
    ''' </summary>
    Public userTypeSys As Integer = 0

    Private Sub frmCardEnrollment_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            Log.WriteLine("Loading Card Enrollment Form")
            If globalClass Is Nothing Then globalClass = New Globals
            globalClass.ResizeFormControls(Me, 16)
            Main.o.LoadForm.MainBackground(Me)
            lblError.Text = String.Empty
            LoadUsersCombo()
            ' While this form is open, the main screen is in Enrollment mode, so badge reads come
            ' here instead of identifying a visitor.
            If MainScreenForm IsNot Nothing Then MainScreenForm.SetCOMMode(frmMainScreen.COMReceivedMode.Enrollment)
        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub

    Private Sub frmCardEnrollment_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        Try
            GlobalMessages.ApplySettings(GlobalMessages.LabelMessages.SelectUserToAssociateBadge, lblUser, True)
            GlobalMessages.ApplySettings(GlobalMessages.LabelMessages.PleasePresentYourBadgeToTheReader, lblMessage, True)
            GlobalMessages.ApplySettings(GlobalMessages.ButtonMessages.ClearBadge, cmdClearBadge, True)
            GlobalMessages.ApplySettings(GlobalMessages.ButtonMessages.Close, cmdClose, True)
        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub

    Private Sub frmCardEnrollment_FormClosed(ByVal sender As Object, ByVal e As FormClosedEventArgs) Handles Me.FormClosed
        Try
            ' Closing by any path puts the main screen back to Identification and clears the
            ' shared form reference.
            If MainScreenForm IsNot Nothing Then MainScreenForm.SetCOMMode(frmMainScreen.COMReceivedMode.Identification)
            CardEnrollmentForm = Nothing
        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub

    Private Sub LoadUsersCombo()
        ' If the query returns no table, the combo is left without a data source and SaveUserID
        ' then refuses to save.
        Dim ds As DataSet = o.DataAccess.LoadSQLFromWeb("Exec dbo.eb_GetOrganizationUsers @OrganizationSys= " & o.DataAccess.DBIn(g_OrganizationSys, False, False, False, False))
        If ds IsNot Nothing AndAlso ds.Tables.Count > 0 Then
            Dim view As New DataView(ds.Tables(0))
            ' Only users of the type asked for are offered; 0 offers everyone.
            If userTypeSys > 0 AndAlso ds.Tables(0).Columns.Contains("UserTypeSys") Then view.RowFilter = "UserTypeSys = " & userTypeSys
            cmboUsers.DisplayMember = "CustomName"
            cmboUsers.ValueMember = "UserSys"
            ' DisplayMember and ValueMember are set before DataSource, so binding shows names and
            ' SelectedValue gives UserSys.
            cmboUsers.DataSource = view
        End If
    End Sub

    ''' <summary>
    ''' Called by the main screen with the ID read from the badge.
    ''' </summary>
    Public Sub CardCaptured(ByVal cardID As String)
        SaveUserID(cardID, GlobalMessages.PromptMessages.BadgeAssignedSuccessfully, GlobalMessages.PromptMessages.ErrAssigningBadgeUser)
    End Sub

    Private Sub cmdClearBadge_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdClearBadge.Click
        SaveUserID("", GlobalMessages.PromptMessages.BadgeClearedSuccessfully, GlobalMessages.PromptMessages.ErrClearingBadge)
    End Sub

    Private Sub SaveUserID(ByVal cardID As String, ByVal okMessage As GlobalMessages.PromptMessages, ByVal errMessage As GlobalMessages.PromptMessages)
        Try
            ' A save needs a selected user. A card ID that trims to "0" is refused, while ""
            ' passes because cmdClearBadge uses it to clear the badge.
            If cmboUsers.SelectedValue Is Nothing OrElse (cardID <> "" AndAlso Trim(cardID) = "0") Then
                lblError.Text = GlobalMessages.GetText(errMessage)
                Exit Sub
            End If
            g_strSQL = "EXEC eb_UpdateUserID "
            g_strSQL = g_strSQL & "@UserSys = " & o.DataAccess.DBInNum(cmboUsers.SelectedValue) & ", "
            ' The ID is trimmed in the query, but the untrimmed ID is what txtCardID shows after
            ' success.
            g_strSQL = g_strSQL & "@UserID = " & o.DataAccess.DBIn(Trim(cardID))
            Dim ds As DataSet = o.DataAccess.LoadSQLFromWeb_Async(g_strSQL)
            ' A count other than 0 means the badge already belongs to another user.
            If ds Is Nothing OrElse (ds.Tables.Count <> 0 AndAlso o.DataAccess.DBOLong(ds.Tables(0).Rows(0)("UserCount")) <> 0) Then
                lblError.Text = GlobalMessages.GetText(errMessage)
            Else
                lblError.Text = GlobalMessages.GetText(okMessage)
                txtCardID.Text = cardID
            End If
        Catch ex As Exception
            Log.WriteLine(ex)
            lblError.Text = GlobalMessages.GetText(errMessage)
        End Try
    End Sub

    Private Sub cmdClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdClose.Click
        Try
            ' The main screen is shown first, and Close then raises FormClosed, which resets the
            ' COM mode.
            ShowDefaultMainScreen()
            Me.Close()
        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub

End Class
