' Collects a guest's company answer through a text box, an on-screen keyboard and a list of
' matching customer accounts. Typing three or more characters, or pressing Search, rebuilds the
' list from a stored procedure, with a "<New Company>" placeholder always at index 0. On Next or
' Back, SaveAnswerInMemory turns the text and selection into an account id and name on
' Main.o.CurrentUser, writes them to a row in g_GuestQuestionAnswers, and only then navigates.
' When the type-ahead extended property is off, the list and Search button are hidden and Enter
' submits directly.
Option Explicit On

Imports ElreVex.Main


Public Class frmGuestCompany
    Inherits frmGuestBase
    ''' <summary>
    ''' Upper-cased text used for the last type-ahead search; TextChanged compares against it to
    ''' skip repeat searches.
    ''' </summary>
    Dim strCurrentCompany As String = ""
    ''' <summary>
    ''' Set to the time each type-ahead search finishes.
    ''' </summary>
    Dim dtLastSearch As Date = Now
    ''' <summary>
    ''' True while a type-ahead search runs, so a text change during BuildCompanyList cannot start a
    ''' nested search.
    ''' </summary>
    Dim blnSearching As Boolean = False
    Dim blnShiftOn As Boolean = False

#Region "Build Form Objects"

    ''''' MAIN

    Private Sub cmdBack_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdBack.Click
        ' The answer is saved before navigating, so the values on CurrentUser are current
        ' whichever form loads next.
        Try
            SaveAnswerInMemory()

            'Always load the previous form as we are going backwards
            Main.o.LoadForm.GuestBackButton(False, Me)

            ' The shared form reference is cleared only after navigation returns; an exception
            ' above skips it and is just logged.
            GuestCompanyForm = Nothing


        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub
    Private Sub cmdNext_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdNext.Click
        Try
            ' Blocks moving on when no single row is selected or the text is blank, but only for a
            ' required question or the name-and-company uniqueness filter. Example: a selected
            ' account with the text cleared still fails when required.
            If (Me.lsvCompany.SelectedIndices.Count <> 1 OrElse Trim(Me.txtCompanyName.Text) = "") AndAlso (QuestionRequired OrElse Main.g_GuestUniqueVisitorFilter = UniqueVisitorFilters.NameAndCompany) Then
                GlobalMessages.ApplySettings(GlobalMessages.LabelMessages.EnterNameBeforeContinuing, Me.lblError, True)
                txtCompanyName.Focus()
                GlobalMessages.ApplySettings(GlobalMessages.TextBoxStates.Error_, txtCompanyName)
                ' The timer later restores the text box's normal styling in timerError_Tick.
                timerError.Start()
                Return
            End If

            SaveAnswerInMemory()

            'Always load the next form as we are going forwards
            Main.o.LoadForm.GuestNextButton(Me)

            GuestCompanyForm = Nothing


        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Resolves the typed text and list selection into CurrentUser.GuestCompanySys and
    ''' GuestCompany, then mirrors them into this question's answer row.
    ''' </summary>
    Private Sub SaveAnswerInMemory()
        Dim strCompany As String
        Dim strCompanySys As String


        ' A new company's saved name comes from this proper-cased text.
        Me.txtCompanyName.Text = Main.o.Functions.FormatProperCase(Me.txtCompanyName.Text)

        If Me.lsvCompany.SelectedIndices.Count <= 1 Then
            ' With the placeholder chosen, or no row, an exact match is looked for, ignoring case and outer
            ' spaces, so typing an existing name reuses its account. Example: typed "Acme Ltd"
            ' with "ACME LTD" at index 3 moves the selection from 0 to 3.
            If Me.lsvCompany.SelectedIndices.Count = 0 OrElse Me.lsvCompany.SelectedIndices(0) = 0 Then
                For i = 0 To Me.lsvCompany.Items.Count - 1
                    'Look for an exact match in the search results, don't search for the new company entry
                    If UCase(Trim(lsvCompany.Items(i).Text)) = UCase(Trim(txtCompanyName.Text)) Then
                        Me.lsvCompany.Items(0).Selected = False
                        Me.lsvCompany.Items(i).Selected = True
                        Exit For
                    End If
                Next
            End If
        End If

        ' New-company branch: no row or the placeholder is selected, or the list is hidden and the
        ' text is blank. Id 0 marks an unknown account.
        If (Me.lsvCompany.Items IsNot Nothing AndAlso (Me.lsvCompany.SelectedIndices.Count = 0 OrElse Me.lsvCompany.SelectedIndices(0) = 0)) OrElse (Not Me.lsvCompany.Visible AndAlso String.IsNullOrWhiteSpace(Me.txtCompanyName.Text)) Then
            Main.o.CurrentUser.GuestCompanySys = 0
            Main.o.CurrentUser.GuestCompany = Me.txtCompanyName.Text.Trim()
        ElseIf Me.lsvCompany.SelectedIndices(0) > 0 Then
            ' An existing account: the name comes from the row text and the id from SubItems(1),
            ' filled by BuildCompanyList. Index 0 is excluded, so its empty id never reaches CLng.
            strCompany = Me.lsvCompany.Items(Me.lsvCompany.SelectedIndices(0)).Text
            strCompanySys = Me.lsvCompany.Items(Me.lsvCompany.SelectedIndices(0)).SubItems(1).Text
            Main.o.CurrentUser.GuestCompanySys = CLng(strCompanySys)
            Main.o.CurrentUser.GuestCompany = strCompany

            ' Under name-and-company uniqueness, looks for a known visitor with the guest's name
            ' at the chosen account. Patient user types query users by best match and AccountSys;
            ' other types query guests by name only.
            If g_GuestUniqueVisitorFilter = UniqueVisitorFilters.NameAndCompany Then
                Dim MyDS As DataSet = Nothing
                If Main.g_GuestUserTypeOption = UserTypes.Patient Then
                    g_strSQL = "EXEC eb_SearchUsers "
                    g_strSQL &= "   @OrganizationSys = " & Main.o.DataAccess.DBInNum(Main.g_OrganizationSys, False)
                    g_strSQL &= "  ,@BestMatch = " & Main.o.DataAccess.DBInNum(1, False)
                    g_strSQL &= "  ,@ContactName = " & Main.o.DataAccess.DBIn(Main.o.CurrentUser.GuestName, False, True, True, False)
                    g_strSQL &= "  ,@AccountSys = " & Main.o.DataAccess.DBInNum(Me.lsvCompany.Items(Me.lsvCompany.SelectedIndices(0)).SubItems(1).Text, False)
                Else
                    g_strSQL = "EXEC eb_SearchGuests "
                    g_strSQL &= "@GuestName = " & Main.o.DataAccess.DBIn(Main.o.CurrentUser.GuestName, False, False, False, False) & ", "
                    g_strSQL &= "@OrganizationSys = " & Main.o.DataAccess.DBInNum(Main.g_OrganizationSys, False) & ", "
                    g_strSQL &= "@PreRegisteredFilter = 2"
                    g_strSQL &= "  ,@ShowFilter = 4"
                End If

                MyDS = Main.o.DataAccess.LoadSQLFromWeb(Main.g_strSQL)
                ' A load error is shown to the user, but processing continues with whatever
                ' dataset was returned.
                If Main.o.DataAccess.exFromLoadSQL IsNot Nothing Then
                    AdvMessageBox.Show(Main.o.DataAccess.exFromLoadSQL)
                End If

                Dim blnSuccess As Boolean = False
                If MyDS.Tables.Count > 0 AndAlso MyDS.Tables(0).Rows.Count > 0 Then
                    For i As Integer = 0 To MyDS.Tables(0).Rows.Count - 1
                        ' The first result whose AccountSys equals the selected id is passed to
                        ' frmGuestSignIn as the chosen visitor.
                        If strCompanySys = MyDS.Tables(0).Rows(i)("AccountSys") Then
                            frmGuestSignIn.OnSelectingLoggedInVisitor(MyDS.Tables(0).Rows(i))
                            blnSuccess = True
                            Exit For
                        End If
                    Next
                End If

                If Not blnSuccess Then
                    Main.o.CurrentUser.GuestCompanySys = CLng(strCompanySys)
                    Main.o.CurrentUser.GuestCompany = strCompany
                End If
            End If

        End If

        Dim row As DataRow
        ' CurrentAnswer supplies this question's existing row, if any. IsNew is True when such a
        ' row was found, and only a missing row gets a new one from the shared table.
        row = Me.CurrentAnswer
        Dim IsNew As Boolean = (row IsNot Nothing)
        If row Is Nothing Then
            row = g_GuestQuestionAnswers.NewRow
        End If

        ' Set the value in the row
        row("QuestionAnswerSys") = 0
        row("QuestionSys") = QuestionSys
        row("GuestLogSys") = 0
        row("QuestionText") = QuestionText

        ' CustomColumnOptionSys holds the known account; a new company has none.
        If Main.o.CurrentUser.GuestCompanySys > 0 Then
            row("CustomColumnOptionSys") = Main.o.CurrentUser.GuestCompanySys
        Else
            row("CustomColumnOptionSys") = DBNull.Value
        End If

        row("Answer") = Main.o.CurrentUser.GuestCompany
        row("IsSystem") = IsSystemQuestion
        row("CustomColumnSys") = CustomColumnSys
        row("MappedColumnName") = MappedColumnName

        ' Add the row to the data table
        If Not IsNew Then
            ' Only a freshly created row is added, so going back and forward repeatedly updates
            ' one row instead of duplicating the answer.
            g_GuestQuestionAnswers.Rows.Add(row)
        End If

    End Sub

    Private Sub cmdSearch_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdSearch.Click
        Try
            Try
                ' The Exit Sub is reached only after a search. Blank text, or an exception in this
                ' block, falls through to the enter-name error.
                If Trim(txtCompanyName.Text) <> "" Then
                    BuildCompanyList(True)
                    Exit Sub
                End If

            Catch ex As Exception
                Log.WriteLine(ex)

            End Try

            GlobalMessages.ApplySettings(GlobalMessages.LabelMessages.EnterNameBeforeSearching, Me.lblError, True)
            txtCompanyName.Focus()
            GlobalMessages.ApplySettings(GlobalMessages.TextBoxStates.Error_, txtCompanyName)
            timerError.Start()

        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub
    Public Sub BuildCompanyList(Optional ByVal blnSearch As Boolean = False, Optional ByVal lngAccountSys As Long = 0)
        'This is where we do the most work in this form.  We assemble the list of companies.
        Dim MyDS As DataSet

        ' The wait cursor is restored at the end even if the list building fails, because both
        ' blocks catch their own exceptions.
        Cursor.Current = Cursors.WaitCursor

        Dim lsvRecord As ListViewItem
        Try
            Me.lsvCompany.Items.Clear()


            ' The placeholder row has an empty id column, so SaveAnswerInMemory must never read an
            ' id from index 0.
            lsvRecord = New ListViewItem
            lsvRecord.Text = "<New Company>"
            lsvRecord.SubItems.Add("")
            lsvRecord.SubItems.Add(-1)
            lsvRecord.SubItems.Add(-1)
            Me.lsvCompany.Items.Add(lsvRecord)

            If blnSearch = True Then
                'Search for matching companies
                g_strSQL = "EXEC eb_SearchMyCustomers "
                ' eb_SearchMyCustomers is limited to company accounts of the current organization,
                ' matched on the typed text.
                g_strSQL &= "@strAccountName = " & Main.o.DataAccess.DBIn(Me.txtCompanyName.Text, False, False, False, False) & ", "
                g_strSQL &= "@OrganizationSys = " & Main.o.DataAccess.DBInNum(Main.g_OrganizationSys, False) & ", "
                g_strSQL &= "@CompanyOnly = 1"

                MyDS = Main.o.DataAccess.LoadSQLFromWeb(g_strSQL)
                If Main.o.DataAccess.exFromLoadSQL IsNot Nothing Then
                    AdvMessageBox.Show(Main.o.DataAccess.exFromLoadSQL)
                End If

                If MyDS.Tables.Count <> 0 Then
                    For i As Long = 0 To MyDS.Tables(0).Rows.Count - 1

                        lsvRecord = New ListViewItem
                        lsvRecord.Text = Main.o.DataAccess.DBOStr((MyDS.Tables(0).Rows(CInt(i))("CustomerAccountName")))
                        ' SubItems(1) holds the account id, which the selection and save code
                        ' parse with CLng.
                        lsvRecord.SubItems.Add(Main.o.DataAccess.DBOLong((MyDS.Tables(0).Rows(CInt(i))("CustomerAccountSys"))))


                        ' The count before adding equals the new item's index, so odd rows are
                        ' shaded. Example: the first result (index 1) is gray and the second
                        ' (index 2) is not.
                        If (Me.lsvCompany.Items.Count Mod 2) <> 0 Then
                            lsvRecord.BackColor = Color.LightGray
                        End If

                        Me.lsvCompany.Items.Add(lsvRecord)
                    Next
                End If

            End If
        Catch ex As Exception
            Log.WriteLine(ex)
        End Try

        Try
            ' Each pass deselects whatever is currently first in the selection, so after Count
            ' passes nothing is selected.
            For i As Integer = 0 To Me.lsvCompany.SelectedIndices.Count - 1
                Me.lsvCompany.Items(Me.lsvCompany.SelectedIndices(0)).Selected = False
            Next

            Try
                ' Reselects a known account, such as the one saved earlier and passed in from
                ' Load. Example: lngAccountSys 57 selects the row whose id text is "57". The loop
                ' has no early exit, so every matching row is selected.
                If blnSearch AndAlso lngAccountSys > 0 AndAlso Me.lsvCompany.Items.Count > 1 Then
                    For i As Integer = 1 To Me.lsvCompany.Items.Count - 1
                        If CLng(Me.lsvCompany.Items(i).SubItems(1).Text) = lngAccountSys Then
                            Me.lsvCompany.Items(i).Selected = True
                            Me.lsvCompany.EnsureVisible(i)
                        End If
                    Next
                ElseIf Val(lsvCompany.Items.Count) = 2 Then
                    If UCase(Trim(lsvCompany.Items(1).Text)) = UCase(Trim(txtCompanyName.Text)) Then
                        Me.lsvCompany.Items(1).Selected = True
                        Me.lsvCompany.EnsureVisible(1)
                    End If
                End If


            Catch ex As Exception
                Log.WriteLine(ex)
            End Try

            ' With nothing matched, the placeholder is selected and typing continues in the text
            ' box. Otherwise focus moves to the list.
            If Me.lsvCompany.SelectedIndices.Count = 0 Then
                Me.lsvCompany.Items(0).Selected = True
                Me.lsvCompany.EnsureVisible(0)
                Me.txtCompanyName.Focus()
            Else
                Me.lsvCompany.Focus()
            End If

        Catch ex As Exception
            Log.WriteLine(ex)
            ' On failure the selection is cleared and focus returns to the text box, which leaves
            ' SaveAnswerInMemory to treat the answer as a new company.
            For i As Integer = 0 To Me.lsvCompany.SelectedIndices.Count - 1
                Me.lsvCompany.Items(Me.lsvCompany.SelectedIndices(0)).Selected = False
            Next

            Me.txtCompanyName.Focus()
        End Try

        Cursor.Current = Cursors.Default
    End Sub
    Private Sub lsvCompany_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lsvCompany.SelectedIndexChanged
        Try
            ' Re-applies the highlight colours after every selection change.
            o.Functions.ManageListViewSelectionColors(Me.lsvCompany)
        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub

    ''''' ETC.

    Private Sub frmGuestCompany_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        Try
            ' Captions and text box styling are reapplied on every activation, not just on load,
            ' and focus returns to the text box.
            GlobalMessages.ApplySettings(GlobalMessages.ButtonMessages.GuestCompanySearch, Me.cmdSearch, True)
            GlobalMessages.ApplySettings(GlobalMessages.ButtonMessages.GuestCompanyBack, Me.cmdBack, True)
            GlobalMessages.ApplySettings(GlobalMessages.ButtonMessages.GuestCompanyNext, Me.cmdNext, True)

            GlobalMessages.ApplySettings(GlobalMessages.TextBoxStates.Default_, txtCompanyName)
            GlobalMessages.ApplySettings(GlobalMessages.CustomControls.Keyboard, keyboardControl)

            txtCompanyName.Focus()

        Catch ex As Exception
            Log.WriteLine(ex)

        End Try
    End Sub

#End Region

#Region "Sub New, Load, Resize, panel"

    Private ReadOnly Property GuestCompanySearchTypeAheadEnabled As Boolean
        Get
            ' Read from the question's extended properties on every access. Load, ResizePanel and
            ' the Enter key handling all depend on it.
            Return DAEIOBoard.BasicData.BDExtendedPropertyValueEx.GetValue(Of Boolean)(Question.ExtendedProperties, _
                DAEIOBoard.ExtendedProperties.EnableGuestCompanySearchTypeAhead)
        End Get
    End Property

    Private Sub frmGuestCompany_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            Me.DoubleBuffered = True
            Log.WriteLine("Loading GuestCompany Form")

            timerError.Interval = Main.g_TextBoxErrorTimerInterval
            lblError.Text = String.Empty

            ' Without type-ahead, the text box takes over the Search button's width plus a 6-pixel
            ' gap.
            If Not GuestCompanySearchTypeAheadEnabled Then
                cmdSearch.Visible = False
                lsvCompany.Visible = False
                txtCompanyName.Width += cmdSearch.Width + 6
            End If


            Main.globalClass.ResizeFormControls(Me, 16.0F)

            Dim vsbWidth As Integer = SystemInformation.VerticalScrollBarWidth
            ' Right padding reserves the vertical scrollbar's width so the question text is not
            ' drawn under it.
            tblPanelQuestionText.Padding = New System.Windows.Forms.Padding(0, 0, vsbWidth, 0)

            tblPanelQuestionText.HorizontalScroll.Enabled = False
            tblPanelQuestionText.HorizontalScroll.Visible = False

            ' A height of 0 leaves height unlimited, so long question text wraps within the panel
            ' width.
            lblCompanyName.MaximumSize = New System.Drawing.Size(tblPanelQuestionText.Width - vsbWidth, 0)

            lblCompanyName.TextAlign = QuestionTextAlignment

            If Not String.IsNullOrEmpty(QuestionText) Then
                GlobalMessages.ApplySettings(GlobalMessages.LabelMessages.VisitorQuestionLabel, lblCompanyName, True)
                lblCompanyName.Text = InsertNewLine(QuestionText)
            Else
                GlobalMessages.ApplySettings(GlobalMessages.LabelMessages.Company, lblCompanyName, True)
            End If

            lsvCompany.Activation = ItemActivation.OneClick
            lsvCompany.Columns(0).Width = lsvCompany.Width - 30

            ' Prefills the saved company, so returning via Back shows the earlier answer.
            txtCompanyName.Text = Main.o.CurrentUser.GuestCompany

            ' Searches only when prefilled text exists, passing the saved account id so that row
            ' is reselected.
            BuildCompanyList((Trim(txtCompanyName.Text) <> ""), Main.o.CurrentUser.GuestCompanySys)
            txtCompanyName.Focus()

            ' Called after the list is built and sized, because the panel's height is derived from
            ' the list's position.
            ResizePanel()
            Me.panelKeyBoard.Visible = True

        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Places the keyboard panel 10 pixels below the Search button. Without type-ahead it extends
    ''' over the hidden list; with it, it stops at the list's top. Example: Search at Top 100 with
    ''' Height 40 and list Top 200 gives a height of 200 - 150 = 50.
    ''' </summary>
    Private Sub ResizePanel()

        Dim nHeight As Integer
        If Not GuestCompanySearchTypeAheadEnabled Then
            nHeight = (lsvCompany.Top + lsvCompany.Height) - (cmdSearch.Top + cmdSearch.Height + 10)
        Else
            nHeight = lsvCompany.Top - (cmdSearch.Top + cmdSearch.Height + 10)
        End If

        Me.panelKeyBoard.Size = New Size(Me.Width - 20, nHeight)

        Me.panelKeyBoard.Location = New Point(10, cmdSearch.Top + cmdSearch.Height + 10)
    End Sub

#End Region

#Region "Search Code"
    Private Sub txtCompanyName_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            ' Proper-cases the text and puts the caret at the end, so further typing appends.
            Me.txtCompanyName.Text = Main.o.Functions.FormatProperCase(Me.txtCompanyName.Text)
            Me.txtCompanyName.Select(Me.txtCompanyName.Text.Length, 0)
        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub

    Private Sub txtCompanyName_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtCompanyName.TextChanged
        Try
            ' Every keystroke resets the base form's timer.
            MyBase.ResetTimer()

            Dim dtNow As Date = Now
            If strCurrentCompany <> UCase(Me.txtCompanyName.Text) Then

                ' Searching starts at three non-space characters.
                If Len(Trim(Me.txtCompanyName.Text)) >= 3 Then
                    If blnSearching = False Then
                        ' Searches unless the last search found nothing and the new text only
                        ' extends it. Example: "ACM" returned only the placeholder, so "ACME" is
                        ' skipped, but "ACX" searches again.
                        If Me.lsvCompany.Items.Count <> 1 OrElse UCase(Me.txtCompanyName.Text).StartsWith(strCurrentCompany) = False OrElse strCurrentCompany = "" Then
                            blnSearching = True

                            strCurrentCompany = UCase(Me.txtCompanyName.Text)
                            Me.BuildCompanyList(True)

                            dtLastSearch = Now
                            blnSearching = False
                        End If
                    End If
                End If
            End If
        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub

    Private Sub txtCompanyName_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtCompanyName.KeyPress
        Try
            ' Enter submits directly when the list is hidden. Otherwise it moves focus to the
            ' list, where a second Enter submits through lsvCompany_KeyPress.
            If e.KeyChar = Chr(13) Then
                If Not GuestCompanySearchTypeAheadEnabled Then
                    cmdNext_Click(sender, e)
                Else
                    lsvCompany.Focus()
                End If
            End If
        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub

    Private Sub lsvCompany_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles lsvCompany.KeyPress
        Try
            If e.KeyChar = Chr(13) Then
                cmdNext_Click(sender, e)
            End If
        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub

#End Region

#Region "Error handling"
    Private Sub txtCompanyName_Leave(sender As Object, e As EventArgs) Handles txtCompanyName.Leave
        GlobalMessages.ApplySettings(GlobalMessages.TextBoxStates.Default_, txtCompanyName)
    End Sub

    Private Sub txtCompanyName_Enter(sender As Object, e As EventArgs) Handles txtCompanyName.Enter
        GlobalMessages.ApplySettings(GlobalMessages.TextBoxStates.Active, txtCompanyName)
    End Sub

    Private Sub timerError_Tick(sender As Object, e As EventArgs) Handles timerError.Tick
        ' One-shot: the timer stops itself and restores the style that matches the current focus.
        timerError.Stop()
        If Me.txtCompanyName.Focused Then
            GlobalMessages.ApplySettings(GlobalMessages.TextBoxStates.Active, txtCompanyName)
        Else
            GlobalMessages.ApplySettings(GlobalMessages.TextBoxStates.Default_, txtCompanyName)
        End If
    End Sub

#End Region

#Region "Keyboard Control"
    Private Sub keyboardControl_KeyboardKeyClick(ByVal sender As System.Object, ByVal e As HelperLibrary.Keyboard.KeyboardEventArgs) Handles keyboardControl.KeyboardKeyClick
        Try
            ' Ignores missing or disabled keys and any special key type; only normal keys are
            ' typed.
            If e.KeyboardKey Is Nothing OrElse Not e.KeyboardKey.Enabled OrElse e.KeyboardKey.KeyType <> HelperLibrary.Keyboard.KeyboardControl.AdvancedKeyType.Normal Then
                Return
            End If

            ' Focus must be on the text box before keystrokes are sent, or they would go to
            ' another control.
            If Not txtCompanyName.Focused Then txtCompanyName.Focus()
            If String.Compare(e.KeyboardKey.Value, "Clear", True) = 0 Then
                ' Clearing the text raises TextChanged like any other edit.
                txtCompanyName.ResetText()
            Else
                HelperLibrary.Keyboard.HelperMethods.SendKeyStrokes(keyboardControl, e.KeyboardKey)
            End If

        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub

#End Region
End Class
