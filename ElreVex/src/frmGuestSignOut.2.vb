' Lists the guests, or patients when the guest user type option says so, that are currently signed
' in for the organization, and lets the user pick one to sign out. Loading the form resizes it and
' starts a background worker that runs the matching stored procedure through o.DataAccess. The
' completion handler fills the list and reselects the current user's row. Next copies the chosen
' row into o.CurrentUser and opens the guest confirmation, while Back logs off and returns to the
' guest login. Any load error is shown and then routes through Back.
Imports HelperLibrary

Public Class frmGuestSignOut
    Private Sub cmdBack_Click(sender As System.Object, e As System.EventArgs) Handles cmdBack.Click
        Try


            ' Logs off before the login form is loaded, so the login form opens with no current
            ' user.
            Call LogOff()

            Call o.LoadForm.GuestLogin(Me)

            GuestSignInForm = Nothing
        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub
    Private Sub cmdNext_Click(sender As System.Object, e As System.EventArgs) Handles cmdNext.Click
        Dim bShowMessage As Boolean = False

        Try

            ' Exactly one row must be selected, so zero or several selections both lead to the "No
            ' Visitor Specified" message.
            If (lsvGuests.SelectedIndices.Count <> 1) Then
                bShowMessage = True
            Else
                ' Row columns are LastName, FirstName, UserSys, ContactSys and UserID, so a row
                ' with LastName "B" and FirstName "A" gives the GuestName "A B".
                o.CurrentUser.GuestName = lsvGuests.Items(lsvGuests.SelectedIndices(0)).SubItems(1).Text & " " & lsvGuests.Items(lsvGuests.SelectedIndices(0)).Text
                o.CurrentUser.UserSys = CType(lsvGuests.Items(lsvGuests.SelectedIndices(0)).SubItems(2).Text, Long)
                o.CurrentUser.ContactSys = CType(lsvGuests.Items(lsvGuests.SelectedIndices(0)).SubItems(3).Text, Long)
                o.CurrentUser.GuestSignedIn = True

                Call o.LoadForm.GuestConfirmation(False, Me)

                GuestSignOutForm = Nothing
            End If
        Catch ex As Exception
            Log.WriteLine(ex)
            ' A failed Long conversion of a hidden column also ends up here, so the user sees the
            ' same selection message.
            bShowMessage = True
        End Try

        Try
            If bShowMessage Then
                ' The message is shown in its own Try, after the first block has finished, so a
                ' failure while showing it is only logged.
                AdvMessageBox.Show(GlobalMessages.GetText(GlobalMessages.LabelMessages.SelectNameBeforeContinuing), "No Visitor Specified", AdvMessageBoxIcon.Error)
            End If
        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub

    Private Sub frmGuestSignOut_Activated(sender As Object, e As EventArgs) Handles MyBase.Activated
        Try
            GlobalMessages.ApplySettings(GlobalMessages.ButtonMessages.Back, cmdBack, True)
            GlobalMessages.ApplySettings(GlobalMessages.ButtonMessages.Next_, cmdNext, True)
            GlobalMessages.ApplySettings(GlobalMessages.LabelMessages.PleaseSelectYourNameFromTheListBelow, lblWelcome, True)
        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub
    Private Sub frmGuestLogin_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            Cursor.Current = Cursors.WaitCursor

            Try
                Log.WriteLine("Loading GuestSignOut Form")

                'Checking to see what the starting dimensions should be
                globalClass.ResizeFormControls(Me, 16)

                ' Only the first two columns are scaled, so the hidden id columns keep their
                ' widths. For example, a width of 200 with a ratio of 1.5 becomes 300.
                Me.lsvGuests.Columns(0).Width = CType((Me.lsvGuests.Columns(0).Width * g_ScreenWidthRatio), Integer)
                Me.lsvGuests.Columns(1).Width = CType((Me.lsvGuests.Columns(1).Width * g_ScreenWidthRatio), Integer)

                lsvGuests.Items.Clear()

                ' The list is filled later by bwLoadData_RunWorkerCompleted, which keeps the UI
                ' thread free while the query runs.
                Call bwLoadData.RunWorkerAsync()

            Catch ex As Exception
                Log.WriteLine(ex)
            End Try

            Cursor.Current = Cursors.Default
        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub

    Private Sub lsvGuests_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lsvGuests.SelectedIndexChanged
        Try
            o.Functions.ManageListViewSelectionColors(lsvGuests)
        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub

    Private Sub bwLoadData_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles bwLoadData.DoWork
        ' Patient mode calls the patient procedure and every other type calls the guest one, with
        ' the organization number placed in the SQL text.
        If (g_GuestUserTypeOption = UserTypes.Patient) Then
            g_strSQL = "EXEC eb_GetPatientsSignedIn " & o.DataAccess.DBInNum(CStr(g_OrganizationSys), False)

        Else
            g_strSQL = "EXEC eb_GetGuestsSignedIn " & o.DataAccess.DBInNum(CStr(g_OrganizationSys), False)

        End If

        e.Result = o.DataAccess.LoadSQLFromWeb(g_strSQL)

        ' Rethrowing the stored exception makes the worker report it as e.Error to the completion
        ' handler.
        If (o.DataAccess.exFromLoadSQL IsNot Nothing) Then
            Throw o.DataAccess.exFromLoadSQL
        End If
    End Sub

    Private Sub bwLoadData_RunWorkerCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bwLoadData.RunWorkerCompleted

        Try
            If Me.IsDisposed Then Exit Sub

            If Me.InvokeRequired Then
                ' Re-enters this handler on the form's thread before any controls are touched.
                Me.BeginInvoke(New System.ComponentModel.RunWorkerCompletedEventHandler(AddressOf bwLoadData_RunWorkerCompleted), sender, e)
                Exit Sub
            End If

            Me.UseWaitCursor = False

            If e.Error IsNot Nothing Then

                AdvMessageBox.Show(e.Error)

                ' Clears the stored exception after it has been shown, before leaving through
                ' Back.
                o.DataAccess.exFromLoadSQL = Nothing

                Call cmdBack_Click(Nothing, EventArgs.Empty)

                Exit Sub
            End If

            lblMessage.Visible = False

            If e.Cancelled Then
                Exit Sub
            End If

            Dim g_ds As DataSet = DirectCast(e.Result, DataSet)

            If (g_ds Is Nothing) OrElse (g_ds.Tables.Count = 0) Then
                Exit Sub
            End If

            Dim iPPX As Long
            Dim lviItem1 As ListViewItem
            Dim i As Integer

            If g_ds.Tables.Count Then
                For iPPX = 0 To g_ds.Tables(0).Rows.Count - 1

                    lviItem1 = New ListViewItem

                    lviItem1.Text = o.DataAccess.DBOStr(g_ds.Tables(0).Rows(iPPX)("LastName"))
                    lviItem1.SubItems.Add(o.DataAccess.DBOStr(g_ds.Tables(0).Rows(iPPX)("FirstName")))
                    lviItem1.SubItems.Add(o.DataAccess.DBOLong(g_ds.Tables(0).Rows(iPPX)("UserSys")))
                    lviItem1.SubItems.Add(o.DataAccess.DBOLong(g_ds.Tables(0).Rows(iPPX)("ContactSys")))
                    lviItem1.SubItems.Add(o.DataAccess.DBOStr(g_ds.Tables(0).Rows(iPPX)("UserID")))

                    ' Odd row indexes are shaded, so with rows 0, 1 and 2 only row 1 is gray.
                    If iPPX Mod 2 Then
                        lviItem1.BackColor = Color.LightGray
                    End If

                    lsvGuests.Items.Add(lviItem1)

                Next iPPX

            End If

            ' Clears any selection first, so the loop below can leave at most the current user's
            ' rows selected.
            For i = 0 To lsvGuests.SelectedIndices.Count - 1
                lsvGuests.Items(lsvGuests.SelectedIndices(i)).Selected = False
            Next

            If (o.CurrentUser.UserSys > 0) Then
                For i = 0 To lsvGuests.Items.Count - 1
                    ' Compares the hidden UserSys column with the current user. A UserSys of 0 or
                    ' less skips this step, so no row is preselected.
                    If (CType(lsvGuests.Items(i).SubItems(2).Text, Long) = o.CurrentUser.UserSys) Then
                        lsvGuests.Items(i).Selected = True
                        lsvGuests.EnsureVisible(i)
                    End If
                Next i
            End If

            lblMessage.Visible = False
            cmdNext.Visible = True

            o.LoadForm.MainBackground(Me)

        Catch ex As Exception
            Log.WriteLine(ex)

            ' After an error partway through, any selection is removed so that Next reports that
            ' no name is chosen.
            For i As Integer = 0 To lsvGuests.SelectedIndices.Count - 1
                lsvGuests.Items(lsvGuests.SelectedIndices(i)).Selected = False
            Next
        End Try

    End Sub

End Class
