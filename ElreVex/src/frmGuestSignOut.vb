' Shows the people currently signed in, as returned by a stored procedure, and lets the user pick
' one name to continue to the confirmation step. On load the form sizes its controls and starts
' bwLoadData, which queries on a worker thread; the completion handler fills ItemsBackup, keyed by
' contact number, and also fills lsvGuests unless search-first mode is on. Searching always
' rebuilds lsvGuests from ItemsBackup, so ItemsBackup must be filled before a search can show
' anything. The on-screen keyboard and the list swap visibility through KeyboardVisible. Next
' copies the chosen row's columns into o.CurrentUser; Back logs off and leaves.
Imports EioboardAppUtilityClientService
Imports EioboardAppUtilityService
Imports System.ComponentModel
Imports HelperLibrary.Keyboard

Public Class frmGuestSignOut
    Inherits frmGuestBase
    ''' <summary>
    ''' Holds every loaded row, displayed or not, so a search can rebuild the list. The key is
    ''' ContactSys narrowed with CInt, so a value outside Integer range throws in the completion
    ''' handler.
    ''' </summary>
    Private ItemsBackup As New Generic.Dictionary(Of Integer, ListViewItem)
    Private m_keyboardVisible As Boolean = False
    Public Property KeyboardVisible As Boolean
        Get
            Return Me.m_keyboardVisible
        End Get
        Set(value As Boolean)
            ' HandleControls runs only when the value actually changes, so setting the same value
            ' twice does no extra work.
            If Me.m_keyboardVisible <> value Then
                Me.m_keyboardVisible = value
                HandleControls()
            End If
        End Set
    End Property
    ''' <summary>
    ''' Keeps the keyboard panel and the guest list mutually exclusive; btnSearch_Click can still
    ''' change the list's visibility on its own afterwards.
    ''' </summary>
    Public Sub HandleControls()
        panelKeyBoard.Visible = KeyboardVisible
        lsvGuests.Visible = Not KeyboardVisible
    End Sub
    Private Sub ApplySettings()
        GlobalMessages.ApplySettings(GlobalMessages.LabelMessages.PleaseSelectYourNameFromTheListBelow, lblWelcome, True)
        GlobalMessages.ApplySettings(GlobalMessages.TextBoxStates.Default_, Me.txtSearch)
        GlobalMessages.ApplySettings(GlobalMessages.ButtonMessages.Search, Me.btnSearch, True)
        GlobalMessages.ApplySettings(GlobalMessages.ButtonMessages.Back, cmdBack, True)
        GlobalMessages.ApplySettings(GlobalMessages.ButtonMessages.Next_, cmdNext, True)
        GlobalMessages.ApplySettings(GlobalMessages.CustomControls.Keyboard, Me.keyboardControl)
    End Sub

    Private Sub cmdBack_Click(sender As Object, e As EventArgs) Handles cmdBack.Click
        Try
            ' The keyboard is hidden and the session logged off before navigating, so the next
            ' screen starts clean; g_GuestLoginEnabled chooses between the guest login screen and
            ' the default main screen.
            KeyboardVisible = False
            LogOff(True)

            If Main.g_GuestLoginEnabled Then
                o.LoadForm.GuestLogin(Me)
            Else
                Main.ShowDefaultMainScreen(False, False, Me, False)
            End If
            GuestSignInForm = Nothing
        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub

    Private Sub cmdNext_Click(sender As Object, e As EventArgs) Handles cmdNext.Click
        Dim ShowMessage As Boolean = False
        Try
            ' Exactly one selected row is required; zero or several rows set ShowMessage and the
            ' warning appears after the Try.
            If lsvGuests.SelectedIndices.Count <> 1 Then
                ShowMessage = True
            Else
                ' Builds the name as first name, a space, then last name, e.g. Text "Smith" and
                ' SubItems(1) "Ann" give "Ann Smith". SubItems 2 and 3 hold UserSys and ContactSys
                ' as text, in the column order set in bwLoadData_RunWorkerCompleted.
                o.CurrentUser.GuestName = lsvGuests.Items(lsvGuests.SelectedIndices(0)).SubItems(1).Text & " " & lsvGuests.Items(lsvGuests.SelectedIndices(0)).Text
                o.CurrentUser.UserSys = CLng(lsvGuests.Items(lsvGuests.SelectedIndices(0)).SubItems(2).Text)
                o.CurrentUser.ContactSys = CLng(lsvGuests.Items(lsvGuests.SelectedIndices(0)).SubItems(3).Text)
                o.CurrentUser.GuestSignedIn = True
                o.LoadForm.GuestConfirmation(False, Me)

                GuestSignOutForm = Nothing
            End If
        Catch ex As Exception
            ' A failed CLng or navigation also shows the selection warning.
            Log.WriteLine(ex)
            ShowMessage = True
        End Try
        ' The warning sits in its own Try so a failure while showing it is logged and not raised.
        Try
            If ShowMessage Then AdvMessageBox.Show(GlobalMessages.GetText(GlobalMessages.LabelMessages.SelectNameBeforeContinuing), "No Visitor Specified", HelperLibrary.AdvMessageBoxIcon.Warning)
        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub

    Private Sub frmGuestSignOut_Activated(sender As Object, e As EventArgs) Handles Me.Activated
        Try
            ' Settings are reapplied every time the form is activated, not only on load.
            ApplySettings()
        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub

    Private Sub frmGuestLogin_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            Cursor.Current = Cursors.WaitCursor
            Try
                DoubleBuffered = True

                Log.WriteLine("Loading GuestSignOut Form")

                globalClass.ResizeFormControls(Me, 16.0F)

                ' Only the first two columns are scaled; e.g. a width of 200 with a ratio of 1.5
                ' becomes 300.
                lsvGuests.Columns(0).Width = CInt(lsvGuests.Columns(0).Width * g_ScreenWidthRatio)
                lsvGuests.Columns(1).Width = CInt(lsvGuests.Columns(1).Width * g_ScreenWidthRatio)

                ApplySettings()

                lsvGuests.Items.Clear()

                ' The query runs on the worker thread, so the form shows at once and the list
                ' fills when bwLoadData_RunWorkerCompleted runs.
                bwLoadData.RunWorkerAsync()

                ' Called directly because m_keyboardVisible starts False and the property setter
                ' would not fire for an unchanged value.
                HandleControls()
            Catch ex As Exception
                Log.WriteLine(ex)
            End Try
            Cursor.Current = Cursors.Default
        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub


    Private Sub lsvGuests_SelectedIndexChanged(sender As Object, e As System.EventArgs) Handles lsvGuests.SelectedIndexChanged
        Try
            o.Functions.ManageListViewSelectionColors(lsvGuests)
        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub


    Private Sub bwLoadData_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles bwLoadData.DoWork
        ' The user type picks the procedure. The location argument is added only when location
        ' filtering is on and a location is set; -1 means no location.
        If g_GuestUserTypeOption = UserTypes.Patient Then
            If g_FilterSignOutByLocation And g_GuestLocationOption <> -1 Then
                g_strSQL = "EXEC eb_GetPatientsSignedIn " & o.DataAccess.DBInNum(CStr(g_OrganizationSys), False) & ", " & o.DataAccess.DBInNum(CStr(g_GuestLocationOption), False)
            Else
                g_strSQL = "EXEC eb_GetPatientsSignedIn " & o.DataAccess.DBInNum(CStr(g_OrganizationSys), False)
            End If
        Else
            If g_FilterSignOutByLocation And g_GuestLocationOption <> -1 Then
                g_strSQL = "EXEC eb_GetGuestsSignedIn " & o.DataAccess.DBInNum(CStr(g_OrganizationSys), False) & ", " & o.DataAccess.DBInNum(CStr(g_GuestLocationOption), False)
            Else
                g_strSQL = "EXEC eb_GetGuestsSignedIn " & o.DataAccess.DBInNum(CStr(g_OrganizationSys), False)
            End If
        End If
        ' Errors from LoadSQLFromWeb are stored in exFromLoadSQL rather than raised, so they are
        ' rethrown here to reach RunWorkerCompleted as e.Error.
        e.Result = o.DataAccess.LoadSQLFromWeb(g_strSQL)
        If o.DataAccess.exFromLoadSQL IsNot Nothing Then
            Throw o.DataAccess.exFromLoadSQL
        End If
    End Sub

    Private Sub bwLoadData_RunWorkerCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bwLoadData.RunWorkerCompleted
        Try
            ' The form may already be closed when the worker finishes, so no control is touched in
            ' that case.
            If Me.IsDisposed Then Exit Sub
            If Me.InvokeRequired Then
                ' Reposts the same handler to the UI thread with the original arguments, then
                ' returns.
                Me.BeginInvoke(New System.ComponentModel.RunWorkerCompletedEventHandler(AddressOf bwLoadData_RunWorkerCompleted), sender, e)
                Exit Sub
            End If
            UseWaitCursor = False
            If e.Error IsNot Nothing Then
                AdvMessageBox.Show(e.Error)

                ' The shared exception is cleared so a later load does not rethrow an old error;
                ' the form then leaves as if Back were pressed.
                o.DataAccess.exFromLoadSQL = Nothing
                cmdBack_Click(Nothing, EventArgs.Empty)
                Exit Sub
            End If

            lblMessage.Visible = False

            If e.Cancelled Then
                Exit Sub
            End If

            ' A null result or a DataSet with no tables leaves the list as it is.
            Dim ds As DataSet = DirectCast(e.Result, DataSet)
            If ds Is Nothing OrElse ds.Tables.Count = 0 Then
                Exit Sub ' no data
            End If


            If ds.Tables.Count <> 0 Then
                Dim dr As DataRow, VisitorSys As Long, lvi As ListViewItem, ii As Long = 0
                For Each dr In ds.Tables(0).Rows
                    VisitorSys = o.DataAccess.DBOLong(dr("ContactSys"))
                    ' Rows whose contact number is already stored are skipped, so repeated loads
                    ' do not create duplicates in ItemsBackup or the list.
                    If ItemsBackup.ContainsKey(CInt(VisitorSys)) Then
                        Continue For
                    End If
                    lvi = New ListViewItem
                    lvi.Tag = VisitorSys
                    lvi.Text = o.DataAccess.DBOStr(dr("LastName"))
                    lvi.SubItems.Add(o.DataAccess.DBOStr(dr("FirstName")))
                    lvi.SubItems.Add(CStr(o.DataAccess.DBOLong(dr("UserSys"))))
                    lvi.SubItems.Add(CStr(VisitorSys))
                    lvi.SubItems.Add(o.DataAccess.DBOStr(dr("UserID")))
                    If ii Mod 2 <> 0 Then
                        lvi.BackColor = Color.LightGray
                    End If
                    ' In search-first mode rows go only into ItemsBackup, and the list stays empty
                    ' until btnSearch_Click runs.
                    If Not g_ShowSignOutAfterSearch Then lsvGuests.Items.Add(lvi)
                    ItemsBackup.Add(CInt(VisitorSys), lvi)
                Next
            End If

            For i As Integer = 0 To lsvGuests.SelectedIndices.Count - 1
                lsvGuests.Items(lsvGuests.SelectedIndices(i)).Selected = False
                i = 0   'due to the changes in the list, restart from the beginning
            Next

            ' Reselects and scrolls to any row whose UserSys matches the current user, so a
            ' returning user finds their own name already selected.
            If o.CurrentUser.UserSys > 0 Then
                For i As Integer = 0 To lsvGuests.Items.Count - 1
                    If CType(lsvGuests.Items(i).SubItems(2).Text, Long) = o.CurrentUser.UserSys Then
                        lsvGuests.Items(i).Selected = True
                        lsvGuests.EnsureVisible(i)
                    End If
                Next
            End If

            lblMessage.Visible = False
            lblError.Visible = False
            cmdNext.Visible = True

            o.LoadForm.MainBackground(Me)
        Catch ex As Exception
            Log.WriteLine(ex)

            For i As Integer = 0 To lsvGuests.SelectedIndices.Count - 1
                lsvGuests.Items(lsvGuests.SelectedIndices(i)).Selected = False
                i = 0   'due to the changes in the list, restart from the beginning
            Next
        End Try
    End Sub
    Private Sub lsvGuests_DrawColumnHeader(sender As Object, e As DrawListViewColumnHeaderEventArgs) Handles lsvGuests.DrawColumnHeader
        ' Headers are owner-drawn as a solid dark blue block with white text.
        Dim headerBrush As Object = New SolidBrush(Color.FromArgb(8, 65, 120))
        e.Graphics.FillRectangle(headerBrush, e.Bounds)
        e.Graphics.DrawString(e.Header.Text, e.Font, Brushes.White, e.Bounds)
    End Sub

    Private Sub lsvGuests_DrawItem(sender As Object, e As DrawListViewItemEventArgs) Handles lsvGuests.DrawItem
        ' The system still draws the item; odd-indexed rows are given a light background, and the
        ' colour check avoids setting the same value on every redraw.
        e.DrawDefault = True
        If e.ItemIndex Mod 2 = 1 AndAlso e.Item.BackColor <> Color.FromArgb(247, 249, 252) Then
            e.Item.BackColor = Color.FromArgb(247, 249, 252)
            e.Item.UseItemStyleForSubItems = True
        End If
    End Sub

    Private Sub btnSearch_Click(sender As Object, e As EventArgs) Handles btnSearch.Click
        KeyboardVisible = False
        ResetTimer()
        Dim query As String = txtSearch.Text.ToLower
        ' In search-first mode short queries are rejected; e.g. with a minimum of 3, "an" shows
        ' the error and leaves the list unchanged.
        If g_ShowSignOutAfterSearch AndAlso query.Length < g_SignOutMinSearchChars Then
            lblError.Visible = True
            GlobalMessages.ApplySettings(GlobalMessages.LabelMessages.SignOutSearchRequiresMoreChars, lblError, True)
            Exit Sub
        End If
        lsvGuests.BeginUpdate()
        lsvGuests.Items.Clear()
        Dim SearchResult As Boolean
        ' The list is rebuilt from ItemsBackup in dictionary order, so rows removed by an earlier
        ' search can return. A blank query matches every row.
        For Each lvi As ListViewItem In ItemsBackup.Values
            SearchResult = False
            If String.IsNullOrWhiteSpace(query) Then
                SearchResult = True
            Else
                Dim lastNameText As String = lvi.SubItems(0).Text.ToLower
                Dim firstNameText As String = lvi.SubItems(1).Text.ToLower
                ' Starts-with mode matches a prefix of the last name, the first name, "last,
                ' first" or "first last"; e.g. "ann s" matches "ann smith".
                If g_UseStartsWithSearch Then
                    If lastNameText.StartsWith(query) OrElse firstNameText.StartsWith(query) Then
                        SearchResult = True
                    Else
                        Dim LnF As String = String.Format("{0}, {1}", lastNameText, firstNameText)
                        Dim FnL As String = String.Format("{0} {1}", firstNameText, lastNameText)
                        If LnF.StartsWith(query) OrElse FnL.StartsWith(query) Then
                            SearchResult = True
                        End If
                    End If
                Else
                    ' Contains mode searches "last, first last", so both "smith, ann" and "ann
                    ' smith" are substrings of "smith, ann smith".
                    Dim FullString As String = String.Format("{0}, {1} {2}", lastNameText, firstNameText, lastNameText)
                    If FullString.Contains(query) Then
                        SearchResult = True
                    End If
                End If

            End If
            If SearchResult = True Then
                lsvGuests.Items.Add(lvi)
            End If
        Next
        ' With no matches the list is hidden and the no-results message is shown in its place.
        If lsvGuests.Items.Count.Equals(0) Then
            lsvGuests.Visible = False
            lblError.Visible = True
            GlobalMessages.ApplySettings(GlobalMessages.LabelMessages.NoResultsFoundTryDifferentName, lblError, True)
        Else
            lsvGuests.Visible = True
            lblError.Visible = False
        End If

        lsvGuests.EndUpdate()
    End Sub

    Private Sub txtSearch_Click(sender As Object, e As EventArgs) Handles txtSearch.Click
        Try
            KeyboardVisible = True
        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub

    Private Sub keyboardControl_KeyboardKeyClick(sender As Object, e As KeyboardEventArgs) Handles keyboardControl.KeyboardKeyClick
        Try
            ' Only enabled standard keys are handled; other key types are ignored here.
            If e.KeyboardKey Is Nothing OrElse Not e.KeyboardKey.Enabled OrElse e.KeyboardKey.KeyType <> KeyboardControl.AdvancedKeyType.Standard Then Exit Sub
            ResetTimer()
            ' Focus moves to the search box first, so the keystrokes sent next land in it.
            txtSearch.Focus()

            ' A key whose value is "Clear", in any letter case, empties the box instead of typing.
            If String.Compare(e.KeyboardKey.Value, "Clear", True) = 0 Then
                Me.txtSearch.ResetText()
            Else
                HelperMethods.SendKeyStrokes(Me.keyboardControl, e.KeyboardKey)
            End If
        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub

    Private Sub txtSearch_KeyUp(sender As Object, e As KeyEventArgs) Handles txtSearch.KeyUp
        Try
            If e.Handled Then Exit Sub
            ' Enter in the focused search box runs the same search as the Search button, and the
            ' key is then marked handled.
            If Me.txtSearch.Focused AndAlso e.KeyCode = Keys.Enter Then
                btnSearch_Click(Me, EventArgs.Empty)
                e.Handled = True
            End If
        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub
End Class
