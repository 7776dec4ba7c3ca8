Imports DAEIOBoard
Imports HelperLibrary

''' <summary>
''' Visitor name question (the LastName mapped column): first and last name on the on-screen
''' keyboard. With the Name unique-visitor filter, an earlier visit under the same name is looked
''' up and taken over through OnSelectingLoggedInVisitor, which the other key questions share.
''' </summary>
Public Class frmGuestSignIn

    ''' <summary>
    ''' The text box that on-screen keyboard keys go to. Leave does not clear it, so keys still
    ''' reach the last field used, and Activated gives focus back to it.
    ''' </summary>
    Private keyboardFocus As TextBox

#Region "Shared"

    ''' <summary>
    ''' Takes the earlier record of a returning visitor (a row of eb_SearchGuests or
    ''' eb_SearchUsers) into CurrentUser. Columns the row lacks leave their fields as they are.
    ''' </summary>
    Public Shared Sub OnSelectingLoggedInVisitor(ByVal row As DataRow)
        ' Any exception is logged and swallowed, so a failure part way through keeps the fields
        ' already copied before it. A Nothing row changes nothing.
        Try
            If row Is Nothing Then Exit Sub
            Dim cols As DataColumnCollection = row.Table.Columns

            If cols.Contains("UserSys") Then o.CurrentUser.UserSys = o.DataAccess.DBOLong(row("UserSys"))
            If cols.Contains("ContactSys") Then o.CurrentUser.ContactSys = o.DataAccess.DBOLong(row("ContactSys"))
            If cols.Contains("UserID") Then o.CurrentUser.UserID = o.DataAccess.DBOStr(row("UserID"))
            If cols.Contains("FirstName") Then o.CurrentUser.FirstName = o.DataAccess.DBOStr(row("FirstName"))
            If cols.Contains("LastName") Then o.CurrentUser.LastName = o.DataAccess.DBOStr(row("LastName"))
            ' GuestName is rebuilt from both held fields, so a row with only LastName combines it
            ' with the FirstName already in CurrentUser.
            If cols.Contains("FirstName") OrElse cols.Contains("LastName") Then
                o.CurrentUser.GuestName = GetFullName(o.CurrentUser.FirstName, o.CurrentUser.LastName)
            End If
            If cols.Contains("AccountSys") Then o.CurrentUser.GuestCompanySys = o.DataAccess.DBOLong(row("AccountSys"))
            If cols.Contains("CompanyName") Then o.CurrentUser.GuestCompany = o.DataAccess.DBOStr(row("CompanyName"))
            If cols.Contains("ToSeeContactSys") Then o.CurrentUser.GuestToSeeContactSys = o.DataAccess.DBOLong(row("ToSeeContactSys"))
            If cols.Contains("ToSeeName") Then o.CurrentUser.GuestToSeeName = o.DataAccess.DBOStr(row("ToSeeName"))
            If cols.Contains("ToSeeGroupSys") Then o.CurrentUser.GuestToSeeGroupSys = o.DataAccess.DBOLong(row("ToSeeGroupSys"))
            If cols.Contains("ToSeeGroupName") Then o.CurrentUser.GuestToSeeGroupName = o.DataAccess.DBOStr(row("ToSeeGroupName"))
            If cols.Contains("GuestSignedIn") Then o.CurrentUser.GuestSignedIn = o.DataAccess.DBOBoolean(row("GuestSignedIn"))
            If cols.Contains("GovernmentID") Then o.CurrentUser.GuestGovernmentID = o.DataAccess.DBOStr(row("GovernmentID"))
            If cols.Contains("IsWatchlist") Then o.CurrentUser.IsWatchlist = o.DataAccess.DBOLong(row("IsWatchlist"))
        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub

#End Region

#Region "Buttons"

    Private Sub cmdBack_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdBack.Click
        Try
            Try
                SaveAnswerInMemory()
            Catch ex As Exception
                'Error on this page can still allow the user to click the back button
                Log.WriteLine(ex)
            End Try

            o.LoadForm.GuestBackButton(False, Me)
            ' This is reached only if GuestBackButton did not throw, so the GuestSignInForm
            ' reference is cleared only after a successful move back.
            GuestSignInForm = Nothing
        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub

    Private Sub cmdNext_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdNext.Click
        Try
            ' Trim makes a name of only spaces count as missing. When both are blank, the first
            ' name box gets focus and the error style. timerError_Tick later restores the normal
            ' style.
            If Trim(txtLastName.Text) = "" OrElse Trim(txtFirstName.Text) = "" Then
                Dim txt As TextBox = If(Trim(txtFirstName.Text) = "", txtFirstName, txtLastName)
                txt.Focus()
                GlobalMessages.ApplySettings(GlobalMessages.TextBoxStates.Error_, txt)
                timerError.Start()
                GlobalMessages.ApplySettings(GlobalMessages.LabelMessages.EnterNameBeforeContinuing, lblError, True)
                Exit Sub
            End If

            ' This must come before FindReturningVisitor, which searches on the GuestName that
            ' SaveAnswerInMemory sets in CurrentUser.
            SaveAnswerInMemory()

            ' The lookup runs only with the Name filter. Otherwise the entered name is kept as
            ' typed and no earlier record is taken over.
            If g_GuestUniqueVisitorFilter = UniqueVisitorFilters.Name Then
                FindReturningVisitor()
            End If

            o.LoadForm.GuestNextButton(Me)
            GuestSignInForm = Nothing
        Catch ex As Exception
            Log.WriteLine(ex)
            AdvMessageBox.Show(ex, "Error", AdvMessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Looks the typed name up among earlier visitors; the first row with the same full name is
    ''' taken over.
    ''' </summary>
    Private Sub FindReturningVisitor()
        Dim MyDS As DataSet
        ' Patient user types search users through eb_SearchUsers with BestMatch set. All other
        ' types search guests through eb_SearchGuests. Both put their values through the DBIn
        ' helpers before appending them to the shared g_strSQL.
        If g_GuestUserTypeOption = UserTypes.Patient Then
            g_strSQL = "EXEC eb_SearchUsers "
            g_strSQL &= "   @OrganizationSys = " & o.DataAccess.DBInNum(g_OrganizationSys, False)
            g_strSQL &= "  ,@BestMatch = " & o.DataAccess.DBInNum(1, False)
            g_strSQL &= "  ,@ContactName = " & o.DataAccess.DBIn(o.CurrentUser.GuestName, False, True, True, False)
        Else
            g_strSQL = "EXEC eb_SearchGuests "
            g_strSQL &= "@GuestName = " & o.DataAccess.DBIn(o.CurrentUser.GuestName, False, False, False, False) & ", "
            g_strSQL &= "@OrganizationSys = " & o.DataAccess.DBInNum(g_OrganizationSys, False) & ", "
            g_strSQL &= "@PreRegisteredFilter = 2"
            g_strSQL &= "  ,@ShowFilter = 4"
        End If

        MyDS = o.DataAccess.LoadSQLFromWeb(g_strSQL)
        ' A load error is only shown and does not stop the method. MyDS may then be Nothing, which
        ' the next check covers.
        If o.DataAccess.exFromLoadSQL IsNot Nothing Then
            AdvMessageBox.Show(o.DataAccess.exFromLoadSQL)
        End If

        ' Both name columns are needed to build each row's full name. Without them no earlier
        ' record is taken over and the typed name stands.
        If MyDS IsNot Nothing AndAlso MyDS.Tables.Count > 0 AndAlso MyDS.Tables(0).Rows.Count > 0 _
            AndAlso MyDS.Tables(0).Columns.Contains("FirstName") AndAlso MyDS.Tables(0).Columns.Contains("LastName") Then
            For i As Integer = 0 To MyDS.Tables(0).Rows.Count - 1
                Dim rowName As String = GetFullName(o.DataAccess.DBOStr(MyDS.Tables(0).Rows(i)("FirstName")), o.DataAccess.DBOStr(MyDS.Tables(0).Rows(i)("LastName")))
                ' The compare ignores case and surrounding spaces. Exit For then means only the
                ' first matching row is used, even if later rows match too.
                If UCase(Trim(rowName)) = UCase(Trim(o.CurrentUser.GuestName)) Then
                    OnSelectingLoggedInVisitor(MyDS.Tables(0).Rows(i))
                    Exit For
                End If
            Next
        End If
    End Sub

    Private Sub SaveAnswerInMemory()
        Dim row As DataRow

        ' The trimmed, proper-cased text is written back to the boxes, so the screen shows exactly
        ' what is stored. Back also calls this, so the change shows on return.
        txtFirstName.Text = o.Functions.FormatProperCase(Trim(txtFirstName.Text))
        txtLastName.Text = o.Functions.FormatProperCase(Trim(txtLastName.Text))

        o.CurrentUser.FirstName = txtFirstName.Text
        o.CurrentUser.LastName = txtLastName.Text
        o.CurrentUser.GuestName = GetFullName(txtFirstName.Text, txtLastName.Text)

        ' An existing row for this question is updated in place, and a new row joins
        ' g_GuestQuestionAnswers only after its columns are filled.
        row = CurrentAnswer
        Dim blnExistingAnswer As Boolean = Not (row Is Nothing)
        If blnExistingAnswer = False Then
            row = g_GuestQuestionAnswers.NewRow
        End If

        ' Zero, like GuestLogSys, marks an answer not yet in the database.
        row("QuestionAnswerSys") = 0
        row("QuestionSys") = QuestionSys
        row("GuestLogSys") = 0      'Will be set when the data is actually saved.
        row("QuestionText") = QuestionText
        ' The stored answer is the full name, not the two separate fields.
        row("Answer") = o.CurrentUser.GuestName
        row("IsSystem") = IsSystemQuestion
        row("CustomColumnSys") = CustomColumnSys
        row("MappedColumnName") = MappedColumnName

        If blnExistingAnswer = False Then
            g_GuestQuestionAnswers.Rows.Add(row)
        End If
    End Sub

#End Region

#Region "Form"

    Private Sub frmGuestSignIn_Activated(sender As Object, e As EventArgs) Handles Me.Activated
        Try
            GlobalMessages.ApplySettings(GlobalMessages.ButtonMessages.GuestSignInBack, cmdBack, True)
            GlobalMessages.ApplySettings(GlobalMessages.ButtonMessages.GuestSignInNext, cmdNext, True)
            GlobalMessages.ApplySettings(GlobalMessages.LabelMessages.FirstName, lblFirstName, True)
            GlobalMessages.ApplySettings(GlobalMessages.LabelMessages.LastName, lblLastName, True)

            ' Resetting both boxes to the default style on every activation also clears any error
            ' style left from before.
            GlobalMessages.ApplySettings(GlobalMessages.TextBoxStates.Default_, txtFirstName)
            GlobalMessages.ApplySettings(GlobalMessages.TextBoxStates.Default_, txtLastName)
            GlobalMessages.ApplySettings(GlobalMessages.CustomControls.Keyboard, keyboardControl)

            If keyboardFocus IsNot Nothing Then keyboardFocus.Focus() Else txtFirstName.Focus()
        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub

    Private Sub frmGuestSignIn_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            Me.DoubleBuffered = True

            Log.WriteLine(Globals.MsgLoadGuestSignInForm)

            globalClass.ResizeFormControls(Me, 16.0!)

            ' The interval sets how long the error style stays on a box before timerError_Tick
            ' restores it.
            timerError.Interval = g_TextBoxErrorTimerInterval
            lblError.Text = String.Empty

            ' The name already given (an earlier pass or a scanned ID) is shown again. A scanned licence or card
            ' gives the whole name only (GuestName), split here at its last space.
            txtFirstName.Text = o.CurrentUser.FirstName
            txtLastName.Text = o.CurrentUser.LastName
            If txtFirstName.Text = "" AndAlso txtLastName.Text = "" AndAlso o.CurrentUser.GuestName <> "" Then
                Dim name As String = o.CurrentUser.GuestName.Trim()
                ' For example, "Mary Ann Lee" has its last space at index 8. The first name
                ' becomes "Mary Ann" and the last name "Lee". With no space, LastIndexOf gives -1,
                ' so the first name is empty and the whole text becomes the last name.
                txtFirstName.Text = name.Substring(0, name.LastIndexOf(" ") + 1).Trim()
                txtLastName.Text = name.Substring(name.LastIndexOf(" ") + 1)
            End If

            ' The keyboard panel spans the form with a 5-pixel margin on each side.
            panelKeyBoard.Width = Me.Width - 10
            panelKeyBoard.Left = 5
            panelKeyBoard.Visible = True

            o.LoadForm.MainBackground(Me)

            ' Setting the target here lets keyboard keys reach the first name even before any
            ' Enter event has run.
            keyboardFocus = txtFirstName
            txtFirstName.Focus()
        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub

#End Region

#Region "Text boxes and keyboard"

    Private Sub txtGeneral_KeyUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtFirstName.KeyUp, txtLastName.KeyUp
        ' Each key restarts the base form's inactivity timer.
        MyBase.ResetTimer()
    End Sub

    Private Sub txtGeneral_Enter(sender As Object, e As EventArgs) Handles txtFirstName.Enter, txtLastName.Enter
        ' Each box records itself as the keyboard target when it gets focus, and takes the active
        ' style.
        keyboardFocus = CType(sender, TextBox)
        GlobalMessages.ApplySettings(GlobalMessages.TextBoxStates.Active, keyboardFocus)
    End Sub

    Private Sub txtGeneral_Leave(sender As Object, e As EventArgs) Handles txtFirstName.Leave, txtLastName.Leave
        GlobalMessages.ApplySettings(GlobalMessages.TextBoxStates.Default_, CType(sender, TextBox))
    End Sub

    Private Sub txtGeneral_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtFirstName.KeyPress, txtLastName.KeyPress
        Try
            ' Enter moves from the first name to the last name, then acts as Next.
            If e.KeyChar = Chr(13) Then
                ' Marking the key handled stops the carriage return from reaching the text box.
                e.Handled = True
                If sender Is txtFirstName Then
                    txtLastName.Focus()
                Else
                    ' On the last name, Enter runs the same checks and save as the Next button.
                    cmdNext_Click(sender, e)
                End If
            End If
        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub

    Private Sub timerError_Tick(sender As Object, e As EventArgs) Handles timerError.Tick
        ' The timer is one-shot: it stops itself and puts each box back to its active or default
        ' style, depending on focus.
        timerError.Stop()
        For Each txt As TextBox In New TextBox() {txtFirstName, txtLastName}
            If txt.Focused Then
                GlobalMessages.ApplySettings(GlobalMessages.TextBoxStates.Active, txt)
            Else
                GlobalMessages.ApplySettings(GlobalMessages.TextBoxStates.Default_, txt)
            End If
        Next
    End Sub

    Private Sub keyboardControl_KeyboardKeyClick(ByVal sender As System.Object, ByVal e As HelperLibrary.Keyboard.KeyboardEventArgs) Handles keyboardControl.KeyboardKeyClick
        Try
            ' Only enabled keys of the Normal type are handled here. A missing key or any other
            ' key type is ignored.
            If e.KeyboardKey Is Nothing OrElse Not e.KeyboardKey.Enabled OrElse e.KeyboardKey.KeyType <> HelperLibrary.Keyboard.KeyboardControl.AdvancedKeyType.Normal Then
                Return
            End If

            ' With no target recorded, keys fall back to the first name. Focus is moved to the
            ' target first so the keystroke lands in that box.
            If keyboardFocus Is Nothing Then keyboardFocus = txtFirstName
            If Not keyboardFocus.Focused Then keyboardFocus.Focus()
            ' "Clear", matched regardless of case, empties the whole box instead of sending a key.
            If String.Compare(e.KeyboardKey.Value, "Clear", True) = 0 Then
                keyboardFocus.ResetText()
            Else
                HelperLibrary.Keyboard.HelperMethods.SendKeyStrokes(keyboardControl, e.KeyboardKey)
            End If
        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub

#End Region

End Class
