' Presents a touch-screen list of contacts or contact groups from the shared g_GuestHereToSeeList
' table so a visitor can pick who they are here to see. On load, GetHereToSeeDetails sets the list
' mode and whether a status column is shown; BuildContacts then fills allItems, the unfiltered
' master list, and shows it in lsvContacts. FilterList narrows allItems to what the search box
' matches, and it rebuilds allItems first when that list is empty. Each change of selection writes
' the chosen ID and name to Main.o.CurrentUser and saves a matching row in g_GuestQuestionAnswers.
' KeyboardVisible switches between the on-screen keyboard and the list.
Imports DAEIOBoard
Imports DAEIOBoard.BasicData

Public Class frmGuestToSee
    Inherits frmGuestBase
    ''' <summary>
    ''' List mode read from g_GuestHereToSeeProfile by GetHereToSeeDetails. It decides the item
    ''' column layout, which subitem holds the ID, and how a selection is matched.
    ''' </summary>
    Private filterType As VisitorContactToSeeOptions
    ''' <summary>
    ''' True only in ContactListView when the profile has a true ShowContactStatus. When true, the
    ''' ID moves from subitem 2 to subitem 3 and subitem 2 holds the status.
    ''' </summary>
    Private statusEnabled As Boolean = False
    Private m_keyboardVisible As Boolean = False
    ''' <summary>
    ''' Master copy of every item BuildContacts built, including the optional None row. FilterList
    ''' copies a subset of it into lsvContacts, so the list view never owns the full set.
    ''' </summary>
    Private allItems As New List(Of ListViewItem)

    Property KeyboardVisible As Boolean
        Get
            Return m_keyboardVisible
        End Get
        Set(ByVal value As Boolean)
            ' Controls are updated only when the value actually changes, so setting the same value
            ' again has no visible effect.
            If m_keyboardVisible <> value Then
                m_keyboardVisible = value
                Me.HandleControls()
            End If
        End Set
    End Property

    ''' <summary>
    ''' The keyboard panel and the contact list never show at the same time. The page up/down
    ''' buttons follow the list's visibility because they scroll it.
    ''' </summary>
    Sub HandleControls()
        panelKeyBoard.Visible = Me.KeyboardVisible
        lsvContacts.Visible = Not Me.KeyboardVisible
        btnScrollPageUp.Visible = lsvContacts.Visible
        btnScrollPageDown.Visible = lsvContacts.Visible
    End Sub

    ''' <summary>
    ''' While the keyboard is showing, Back only closes it and returns to the list instead of
    ''' leaving the form.
    ''' </summary>
    Private Sub cmdBack_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdBack.Click
        Try
            If Me.KeyboardVisible Then
                Me.KeyboardVisible = False
                Me.lsvContacts.Focus()
            Else
                Main.o.LoadForm.GuestBackButton(False, Me)
                ' Clears the shared form reference once navigation has been handed to the loader.
                GuestToSeeForm = Nothing
            End If

        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub

    ''' <summary>
    ''' While the keyboard is showing, Next acts as the Search button and does not navigate.
    ''' </summary>
    Private Sub cmdNext_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdNext.Click
        Try
            If Me.KeyboardVisible Then
                Me.btnSearch_Click(sender, e)
                Return
            End If

            lblError.Text = ""

            ' A required question blocks navigation unless a contact or a group ID has been stored
            ' by the selection handler. Either one is enough.
            If Main.o.CurrentUser.GuestToSeeContactSys <= 0 AndAlso Main.o.CurrentUser.GuestToSeeGroupSys <= 0 AndAlso QuestionRequired Then
                GlobalMessages.ApplySettings(GlobalMessages.LabelMessages.SelectNameBeforeContinuing, lblError, True)
                Return
            End If

            Main.o.LoadForm.GuestNextButton(Me)
            GuestToSeeForm = Nothing
        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Overridable so a derived form can supply different text for the None row that BuildContacts
    ''' adds when the question is optional.
    ''' </summary>
    Protected Overridable ReadOnly Property NoneOptionLabelMessage() As GlobalMessages.LabelMessages
        Get
            Return GlobalMessages.LabelMessages.GuestOptionButtonFieldNoneOption
        End Get
    End Property

    ''' <summary>
    ''' Must run before the columns are laid out or BuildContacts is called, because both depend on
    ''' filterType and statusEnabled, which are set here.
    ''' </summary>
    Public Sub GetHereToSeeDetails()
        Try
            ' Here To See form can be a custom form.
            SetGuestHereToSeeProfile(Me.Question.DisplayQuestion, Me.Question.ExtendedProperties.GetValue(Of Integer)(ExtendedProperties.GuestHereToSeeOptions))

            ' The profile row is indexed directly, so if FilterType is missing or not convertible,
            ' the catch below logs the error and shows it.
            Me.filterType = CType(g_GuestHereToSeeProfile("FilterType"), VisitorContactToSeeOptions)

            If Me.filterType = VisitorContactToSeeOptions.ContactListView Then
                ' The status option is honoured only when the profile table has the column.
                ' Otherwise status stays off.
                If g_GuestHereToSeeProfile.Table.Columns.Contains("ShowContactStatus") Then
                    Me.statusEnabled = CBool(g_GuestHereToSeeProfile("ShowContactStatus"))
                Else
                    Me.statusEnabled = False
                End If
            Else
                Me.statusEnabled = False
            End If
        Catch ex As Exception
            Log.WriteLine(ex)
            AdvMessageBox.Show(ex, "Error", HelperLibrary.AdvMessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Rebuilds allItems and the list view from g_GuestHereToSeeList. Contact items are laid out as
    ''' LastName, FirstName, [Status], ID. Group items are GroupName, ID. The ID is also kept in
    ''' Tag. Item 0 ends up selected, or the visitor's current choice does.
    ''' </summary>
    Public Sub BuildContacts()
        Cursor.Current = Cursors.WaitCursor
        Dim tmpListItem As ListViewItem

        Try
            Me.lsvContacts.SelectedItems.Clear()
            Me.lsvContacts.Items.Clear()
            Me.allItems.Clear()

            ' The None row has Tag 0, which FilterList keeps through every filter and the
            ' selection handler treats as no selection. Its "0" subitems sit where the ID subitems
            ' of real items would be.
            If Not Me.QuestionRequired Then
                ' Show None of These or Continue with no selection in View By Contact Groups.
                tmpListItem = New ListViewItem

                If Me.filterType = VisitorContactToSeeOptions.ContactListView Then
                    tmpListItem.Text = GlobalMessages.GetText(Me.NoneOptionLabelMessage)
                    tmpListItem.Tag = 0
                    tmpListItem.SubItems.Add("")
                    tmpListItem.SubItems.Add("")
                    tmpListItem.SubItems.Add(CStr(0))
                    tmpListItem.SubItems.Add(CStr(0))
                Else
                    tmpListItem.Text = GlobalMessages.GetText(Me.NoneOptionLabelMessage)
                    tmpListItem.Tag = 0
                    tmpListItem.SubItems.Add(CStr(0))
                End If

                Me.allItems.Add(tmpListItem)
            End If

            If g_GuestHereToSeeList IsNot Nothing AndAlso g_GuestHereToSeeList.Rows.Count > 0 Then
                ' Contacts are listed only in ContactListView with a ContactSys column. Groups are
                ' listed in any mode when a GroupSys column exists.
                If (Me.filterType = VisitorContactToSeeOptions.ContactListView AndAlso g_GuestHereToSeeList.Columns.Contains("ContactSys")) OrElse g_GuestHereToSeeList.Columns.Contains("GroupSys") Then
                    Dim currentGuestItemID As Integer
                    ' Clone copies only the schema, so this table holds at most the one imported
                    ' row below.
                    Dim currentGuestSearch As DataTable = g_GuestHereToSeeList.Clone()
                    Dim currentGuestRow As DataRow = Nothing
                    Dim isGroup As Boolean

                    If g_ShowHereToSeeAfterSearch AndAlso (Main.o.CurrentUser.GuestToSeeContactSys > 0 OrElse Main.o.CurrentUser.GuestToSeeGroupSys > 0) Then
                        If Main.o.CurrentUser.GuestToSeeContactSys > 0 AndAlso g_GuestHereToSeeList.Columns.Contains("ContactSys") Then
                            Dim GuestToSeeMatchesContact() As DataRow = g_GuestHereToSeeList.Select("ContactSys = " & Main.o.CurrentUser.GuestToSeeContactSys)

                            If GuestToSeeMatchesContact.Length > 0 Then
                                currentGuestRow = GuestToSeeMatchesContact(0)
                            End If
                        ElseIf Main.o.CurrentUser.GuestToSeeGroupSys > 0 AndAlso g_GuestHereToSeeList.Columns.Contains("GroupSys") Then
                            Dim GuestToSeeMatchesGroup() As DataRow = g_GuestHereToSeeList.Select("GroupSys = " & Main.o.CurrentUser.GuestToSeeGroupSys)

                            If GuestToSeeMatchesGroup.Length > 0 Then
                                currentGuestRow = GuestToSeeMatchesGroup(0)
                            End If
                        End If

                        If currentGuestRow IsNot Nothing Then
                            currentGuestSearch.ImportRow(currentGuestRow)
                        End If
                    End If

                    If currentGuestRow Is Nothing Then
                        currentGuestSearch = g_GuestHereToSeeList
                    End If

                    isGroup = False
                    For Each currentGuest As DataRow In currentGuestSearch.Rows
                        ' -1 marks a row that has neither a non-null ContactSys nor a non-null
                        ' GroupSys. Such rows are skipped. A row with both gets ContactSys.
                        currentGuestItemID = -1
                        If g_GuestHereToSeeList.Columns.Contains("ContactSys") AndAlso Not IsDBNull(currentGuest("ContactSys")) Then
                            currentGuestItemID = Convert.ToInt32(currentGuest("ContactSys"))
                            isGroup = False
                        ElseIf g_GuestHereToSeeList.Columns.Contains("GroupSys") AndAlso Not IsDBNull(currentGuest("GroupSys")) Then
                            currentGuestItemID = Convert.ToInt32(currentGuest("GroupSys"))
                            isGroup = True
                        End If
                        If Not currentGuestItemID.Equals(-1) Then
                            ' Add check to make sure that the contact is not already in the listview
                            If Not Me.allItems.Exists(Function(guest) guest.Tag.Equals(currentGuestItemID)) Then
                                ' UseItemStyleForSubItems is off so that each subitem keeps its
                                ' own BackColor. That lets the status cell's colour and the
                                ' alternating row colours apply per cell.
                                tmpListItem = New ListViewItem() With {
                                    .UseItemStyleForSubItems = False,
                                    .Tag = currentGuestItemID
                                }

                                If isGroup Then
                                    tmpListItem.Text = Main.o.DataAccess.DBOStr(currentGuest("GroupName"))
                                Else
                                    tmpListItem.Text = Main.o.DataAccess.DBOStr(currentGuest("LastName"))
                                    tmpListItem.SubItems.Add(Main.o.DataAccess.DBOStr(currentGuest("FirstName")))
                                    If Me.statusEnabled Then
                                        tmpListItem.SubItems.Add(Main.o.DataAccess.DBOStr(currentGuest("Status")))
                                        ' The status cell is coloured from the row's ColorCode
                                        ' text and falls back to white when it cannot be parsed.
                                        tmpListItem.SubItems(2).BackColor = HelperLibrary.ExtendedGraphics.ParseColor(Main.o.DataAccess.DBOStr(currentGuest("ColorCode")), Color.White)
                                    End If
                                End If

                                tmpListItem.SubItems.Add(CStr(currentGuestItemID))
                                Me.allItems.Add(tmpListItem)
                            End If
                        End If
                    Next
                End If
            End If

            Me.lsvContacts.SuspendLayout()
            Me.lsvContacts.BeginUpdate()

            ' Items(0) is accessed inside SelectToSeeItemAndEnsureVisibility, so it is only called
            ' when at least one item exists.
            If Me.allItems.Count > 0 Then
                Me.lsvContacts.Items.AddRange(Me.allItems.ToArray)
                Me.SetAlternateRowColor()
                Me.SelectToSeeItemAndEnsureVisibility()
            End If

            Me.lsvContacts.EndUpdate()
            Me.lsvContacts.ResumeLayout()
            Me.lsvContacts.Focus()
        Catch ex As Exception
            Log.WriteLine(ex)
            AdvMessageBox.Show(ex, "Error", HelperLibrary.AdvMessageBoxIcon.Error)
        End Try

        Cursor.Current = Cursors.Default
    End Sub

    ''' <summary>
    ''' Filtering is case-insensitive because both the search text and the names are lowercased. In
    ''' group mode, subitem 1 holds the group ID, so "FirstName" there is the ID text.
    ''' </summary>
    Private Sub FilterList()
        Dim FilterText As String = Me.txtSearch.Text.ToLower()
        Dim TestLastFirstMatch As Boolean = False
        Dim FilteredItems As New List(Of ListViewItem)
        Dim tmpCurrentGuest As ListViewItem = Nothing
        Dim prevSelectIdx As Integer

        ' In search-first mode, a search shorter than g_HereToSeeMinSearchChars shows a message
        ' and leaves the list as it is.
        If g_ShowHereToSeeAfterSearch AndAlso FilterText.Length < g_HereToSeeMinSearchChars Then
            GlobalMessages.ApplySettings(GlobalMessages.LabelMessages.HereToSeeSearchRequiresMoreChars, lblError, True)
            Return
        End If

        ' allItems can be empty because the form was loaded without building, or because
        ' txtSearch_Click cleared a partial list.
        If Me.allItems Is Nothing OrElse Me.allItems.Count = 0 Then
            ' Attempt to build the contacts again in case Visitor To See access has been provided after the Kiosk PC was built.
            Me.BuildContacts()
        End If

        For Each listItem In Me.allItems
            TestLastFirstMatch = False

            ' An empty search keeps every item. The None row (Tag 0) is kept whatever was typed.
            If String.IsNullOrWhiteSpace(FilterText) OrElse Convert.ToInt32(listItem.Tag) = 0 Then
                TestLastFirstMatch = True
            Else
                Dim LastName As String = listItem.Text.ToLower()
                Dim FirstName As String = listItem.SubItems.Item(1).Text.ToLower()

                ' Starts-with mode accepts a match at the start of either name, or of "last,
                ' first", or of "first last". For "Smith"/"John" and search "john s": neither name
                ' starts with it and "smith, john" does not, but "john smith" does.
                If g_UseStartsWithSearch Then
                    If LastName.StartsWith(FilterText) OrElse FirstName.StartsWith(FilterText) Then
                        TestLastFirstMatch = True
                    Else
                        Dim LastFirstName As String = String.Format("{0}, {1}", LastName, FirstName)
                        Dim FirstLastName As String = String.Format("{0} {1}", FirstName, LastName)

                        If LastFirstName.StartsWith(FilterText) OrElse FirstLastName.StartsWith(FilterText) Then
                            TestLastFirstMatch = True
                        End If
                    End If
                Else
                    ' Contains mode searches "last, first last" in one go, so "smith, john smith"
                    ' matches both "h, jo" and "john s".
                    If String.Format("{0}, {1} {2}", LastName, FirstName, LastName).Contains(FilterText) Then
                        TestLastFirstMatch = True
                    End If
                End If
            End If

            If TestLastFirstMatch Then
                FilteredItems.Add(listItem)
            End If
        Next

        ' The selected item is remembered before the list is cleared so it can be selected again
        ' if it survives the filter.
        If Me.lsvContacts.SelectedItems.Count > 0 Then
            tmpCurrentGuest = Me.lsvContacts.SelectedItems.Item(0)
        End If

        Me.lsvContacts.SelectedItems.Clear()
        Me.lsvContacts.Items.Clear()
        Me.lsvContacts.SuspendLayout()
        Me.lsvContacts.BeginUpdate()
        Me.lsvContacts.Items.AddRange(FilteredItems.ToArray())
        Me.SetAlternateRowColor()

        ' IndexOf returns -1 when no item was selected or the item was filtered out. In that case
        ' no selection is restored, and the selection handler then clears the stored choice.
        prevSelectIdx = Me.lsvContacts.Items.IndexOf(tmpCurrentGuest)

        If prevSelectIdx >= 0 Then
            Me.lsvContacts.EnsureVisible(prevSelectIdx)
            Me.lsvContacts.SelectedIndices.Add(prevSelectIdx)
            Me.lsvContacts.FocusedItem = tmpCurrentGuest
            Me.lsvContacts.Focus()
        End If

        If FilteredItems.Count = 0 Then
            GlobalMessages.ApplySettings(GlobalMessages.LabelMessages.NoResultsFoundTryDifferentName, lblError, True)
        Else
            lblError.ResetText()
        End If

        Me.lsvContacts.EndUpdate()
        Me.lsvContacts.ResumeLayout()
    End Sub

    ''' <summary>
    ''' Odd rows are shaded. Item BackColor and subitem 1 are set separately because subitem styles
    ''' are independent. The status cell (subitem 2) keeps its colour. Each item is assumed to have
    ''' at least one subitem, which BuildContacts always adds.
    ''' </summary>
    Private Sub SetAlternateRowColor()
        For i As Integer = 0 To Me.lsvContacts.Items.Count - 1
            If i Mod 2 <> 0 Then
                Me.lsvContacts.Items.Item(i).BackColor = Color.LightGray
                Me.lsvContacts.Items.Item(i).SubItems.Item(1).BackColor = Color.LightGray
            Else
                Me.lsvContacts.Items.Item(i).BackColor = Me.lsvContacts.BackColor
                Me.lsvContacts.Items.Item(i).SubItems.Item(1).BackColor = Me.lsvContacts.BackColor
            End If
        Next
    End Sub

    ''' <summary>
    ''' Selection is attempted only when the list has more than one item. Contacts are matched by
    ''' Tag against GuestToSeeContactSys, and groups by the ID text in subitem 1 against
    ''' GuestToSeeGroupSys.
    ''' </summary>
    Private Sub SelectToSeeItemAndEnsureVisibility()
        Try
            ' Make sure To See item is selected and visible
            Me.lsvContacts.SelectedItems.Clear()

            Try
                Dim i As Integer

                If Me.filterType = VisitorContactToSeeOptions.ContactListView Then
                    If Main.o.CurrentUser.GuestToSeeContactSys > 0 Then
                        If Me.lsvContacts.Items.Count > 1 Then
                            For i = 0 To Me.lsvContacts.Items.Count - 1
                                If CLng(Me.lsvContacts.Items.Item(i).Tag) = Main.o.CurrentUser.GuestToSeeContactSys Then
                                    Me.lsvContacts.Items.Item(i).Selected = True
                                    Me.lsvContacts.EnsureVisible(i)
                                    Exit For
                                End If
                            Next i
                        End If
                    End If
                Else
                    If Main.o.CurrentUser.GuestToSeeGroupSys > 0 Then
                        If Me.lsvContacts.Items.Count > 1 Then
                            For i = 0 To Me.lsvContacts.Items.Count - 1
                                If CLng(Me.lsvContacts.Items.Item(i).SubItems.Item(1).Text) = Main.o.CurrentUser.GuestToSeeGroupSys Then
                                    Me.lsvContacts.Items.Item(i).Selected = True
                                    Me.lsvContacts.EnsureVisible(i)
                                    Exit For
                                End If
                            Next i
                        End If
                    End If
                End If
            Catch ex As Exception
                Log.WriteLine(ex)
            End Try

            ' If nothing matched, a leading None row is selected. Otherwise a single remaining
            ' item is selected and focused, so a one-result list needs no extra tap.
            If Me.lsvContacts.SelectedIndices.Count = 0 Then
                If Convert.ToInt32(Me.lsvContacts.Items(0).Tag) = 0 Then
                    Me.lsvContacts.Items(0).Selected = True
                    Me.lsvContacts.EnsureVisible(0)
                ElseIf Me.lsvContacts.Items.Count = 1 Then
                    Me.lsvContacts.Items(0).Selected = True
                    Me.lsvContacts.Items(0).Focused = True
                    Me.lsvContacts.FocusedItem = Me.lsvContacts.Items(0)
                    Me.lsvContacts.Focus()
                End If
            End If
        Catch ex As Exception
            Log.WriteLine(ex)
            Me.lsvContacts.SelectedItems.Clear()
        End Try
    End Sub

    ''' <summary>
    ''' Runs on every selection change, including the clear that FilterList and BuildContacts
    ''' perform. It first resets all four CurrentUser fields, so deselecting or picking None (Tag 0)
    ''' leaves no stored choice.
    ''' </summary>
    Private Sub lsvGuests_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lsvContacts.SelectedIndexChanged
        Try
            MyBase.ResetTimer()
            Main.o.Functions.ManageListViewSelectionColors(Me.lsvContacts)

            ' Only a single selection that is not the None row counts as a choice.
            Dim hasSelection As Boolean = Me.lsvContacts.SelectedIndices.Count = 1 AndAlso Convert.ToInt32(Me.lsvContacts.SelectedItems(0).Tag) <> 0
            Dim currentGuestItemID As Integer = 0
            Dim currentAnswer As String = String.Empty

            ' make sure that if they have started over and came back to this screen
            ' This resets the static Value
            Main.o.CurrentUser.GuestToSeeContactSys = 0
            Main.o.CurrentUser.GuestToSeeName = ""
            Main.o.CurrentUser.GuestToSeeGroupSys = 0
            Main.o.CurrentUser.GuestToSeeGroupName = ""

            If hasSelection Then
                Try
                    If filterType = VisitorContactToSeeOptions.ContactListView Then
                        If statusEnabled Then
                            ' The ID column moves with the layout: subitem 3 when status is shown,
                            ' subitem 2 otherwise.
                            Main.o.CurrentUser.GuestToSeeContactSys = CLng(Me.lsvContacts.Items(Me.lsvContacts.SelectedIndices(0)).SubItems.Item(3).Text)
                        Else
                            Main.o.CurrentUser.GuestToSeeContactSys = CLng(Me.lsvContacts.Items(Me.lsvContacts.SelectedIndices(0)).SubItems.Item(2).Text)
                        End If

                        ' The name is stored first then last, trimmed. "John" and "Smith" give
                        ' "John Smith", and an empty first name gives just "Smith".
                        Main.o.CurrentUser.GuestToSeeName = Trim(Me.lsvContacts.Items(Me.lsvContacts.SelectedIndices(0)).SubItems.Item(1).Text + " " + Me.lsvContacts.Items(Me.lsvContacts.SelectedIndices(0)).Text)
                        Main.o.CurrentUser.GuestToSeeGroupSys = 0
                        Main.o.CurrentUser.GuestToSeeGroupName = ""

                        currentGuestItemID = CInt(Main.o.CurrentUser.GuestToSeeContactSys)
                        currentAnswer = Main.o.CurrentUser.GuestToSeeName
                    Else
                        Main.o.CurrentUser.GuestToSeeContactSys = 0
                        Main.o.CurrentUser.GuestToSeeName = ""
                        Main.o.CurrentUser.GuestToSeeGroupSys = CLng(Me.lsvContacts.Items(Me.lsvContacts.SelectedIndices(0)).SubItems.Item(1).Text)
                        ' The group name gets a localised descriptor appended. That combined text
                        ' is what is saved as the answer.
                        Main.o.CurrentUser.GuestToSeeGroupName = Me.lsvContacts.Items(Me.lsvContacts.SelectedIndices(0)).SubItems.Item(0).Text + GlobalMessages.GetText(GlobalMessages.LabelMessages.GuestToSeeGroupNameDescriptor)

                        ' CInt fails on an ID beyond the Integer range. The inner catch logs it
                        ' and leaves currentGuestItemID at 0, which clears the answer below.
                        currentGuestItemID = CInt(Main.o.CurrentUser.GuestToSeeGroupSys)
                        currentAnswer = Main.o.CurrentUser.GuestToSeeGroupName
                    End If
                Catch ex As Exception
                    Log.WriteLine(ex)
                End Try
            End If

            If Main.o.CurrentUser.GuestToSeeContactSys <= 0 Then
                Main.o.CurrentUser.GuestToSeeContactSys = 0
                Main.o.CurrentUser.GuestToSeeName = ""
            End If

            ' The existing answer row for this question is updated in place. A new row is created
            ' only when none exists and is added only at the end, after every column has been
            ' filled.
            Dim newGuestRow As DataRow = Me.CurrentAnswer
            Dim blnAnswerExists As Boolean = (newGuestRow IsNot Nothing)

            If Not blnAnswerExists Then
                newGuestRow = g_GuestQuestionAnswers.NewRow()
            End If

            newGuestRow.Item("QuestionAnswerSys") = 0
            newGuestRow.Item("QuestionSys") = Me.QuestionSys
            newGuestRow.Item("GuestLogSys") = 0

            newGuestRow.Item("QuestionText") = Me.QuestionText

            ' A positive ID stores the contact or group as the chosen option, with its name as the
            ' answer. Otherwise the answer fields are set to DBNull so an earlier choice does not
            ' remain.
            If currentGuestItemID > 0 Then
                ' Store the Contact/Group in the Custom Column Option
                newGuestRow.Item("CustomColumnOptionSys") = currentGuestItemID
                newGuestRow.Item("Answer") = currentAnswer
                newGuestRow.Item("CustomColumnValueToDBType") = currentAnswer
            Else
                ' Remove the Contact/Group from the Answers
                newGuestRow.Item("CustomColumnOptionSys") = DBNull.Value
                newGuestRow.Item("Answer") = DBNull.Value
                newGuestRow.Item("CustomColumnValueToDBType") = DBNull.Value
            End If

            newGuestRow.Item("IsSystem") = Me.IsSystemQuestion
            newGuestRow.Item("CustomColumnSys") = Me.CustomColumnSys
            newGuestRow.Item("MappedColumnName") = Me.MappedColumnName

            If Not blnAnswerExists Then
                g_GuestQuestionAnswers.Rows.Add(newGuestRow)
            End If
        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Button texts are reapplied every time the form is activated, not only on load.
    ''' </summary>
    Private Sub frmGuestToSee_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        Try
            GlobalMessages.ApplySettings(GlobalMessages.ButtonMessages.GuestToSeeBack, Me.cmdBack, True)
            GlobalMessages.ApplySettings(GlobalMessages.ButtonMessages.GuestToSeeNext, Me.cmdNext, True)
            Me.lsvContacts.Focus()
        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub

    Private Sub frmGuestToSee_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Try
            ' The order matters: GetHereToSeeDetails must set filterType and statusEnabled before
            ' the columns are sized and before BuildContacts runs.
            Me.DoubleBuffered = True

            Log.WriteLine("Loading GuestToSee Form")
            Me.lblError.Text = ""

            globalClass.ResizeFormControls(Me, 16)
            Me.GetHereToSeeDetails()

            Me.lsvContacts.Activation = ItemActivation.OneClick

            ' Group mode gives column 0 almost the full width and hides columns 1 and 2, which
            ' keeps the ID subitem out of view.
            If Me.filterType = VisitorContactToSeeOptions.ContactGroupListView Then
                Me.lsvContacts.Columns.Item(0).Text = "Group Name"
                Me.lsvContacts.Columns.Item(0).Width = Me.lsvContacts.Width - 5
                Me.lsvContacts.Columns.Item(1).Width = 0
                Me.lsvContacts.Columns.Item(2).Width = 0
            Else
                ' With status, three columns each get a third of the width minus 10, so 600 pixels
                ' gives 190 each. Without status, two columns get half minus 15, so 600 gives 285
                ' each, and the ID column is hidden.
                If Me.statusEnabled Then
                    Me.lsvContacts.Columns.Item(0).Width = CInt(Me.lsvContacts.Width / 3 - 10)
                    Me.lsvContacts.Columns.Item(1).Width = CInt(Me.lsvContacts.Width / 3 - 10)
                    Me.lsvContacts.Columns.Item(2).Width = CInt(Me.lsvContacts.Width / 3 - 10)
                Else
                    Me.lsvContacts.Columns.Item(0).Width = CInt(Me.lsvContacts.Width / 2 - 15)
                    Me.lsvContacts.Columns.Item(1).Width = CInt(Me.lsvContacts.Width / 2 - 15)
                    Me.lsvContacts.Columns.Item(2).Width = 0
                End If
            End If

            Dim width As Integer = SystemInformation.VerticalScrollBarWidth
            ' Causes label wrap not to work so we turn it off as the user is prompted to select something to continue and this is not an important option
            tblPanelQuestionText.Padding = New Padding(0, 0, width, 0)
            tblPanelQuestionText.HorizontalScroll.Enabled = False
            tblPanelQuestionText.HorizontalScroll.Visible = False

            ' A height of 0 leaves the height unbounded. The width, reduced by the scroll bar
            ' width, lets the label wrap.
            Me.lblWelcome.MaximumSize = New Size(tblPanelQuestionText.Width - width, 0)
            Me.lblWelcome.TextAlign = QuestionTextAlignment
            If Not String.IsNullOrEmpty(Me.QuestionText) Then
                GlobalMessages.ApplySettings(GlobalMessages.LabelMessages.VisitorQuestionLabel, Me.lblWelcome, True)
                Me.lblWelcome.Text = InsertNewLine(Me.QuestionText)
            Else
                GlobalMessages.ApplySettings(GlobalMessages.LabelMessages.SelectWhoYouAreHereToSeeBelow, Me.lblWelcome, True)
                ' Some controls change the back and ForeColor to black which is not transparent.
                If Me.lblWelcome.ForeColor.ToArgb = Color.Black.ToArgb Then
                    If Me.lblWelcome.BackColor.ToArgb = Color.Transparent.ToArgb Then
                        Dim currentText = Me.lblWelcome.Text
                        GlobalMessages.ApplySettings(GlobalMessages.LabelMessages.VisitorQuestionLabel, Me.lblWelcome, True)

                        ' Reapply the original text if one was provided.
                        Me.lblWelcome.Text = currentText
                    End If
                End If
            End If

            GlobalMessages.ApplySettings(GlobalMessages.CustomControls.Keyboard, Me.keyboardControl)
            GlobalMessages.ApplySettings(GlobalMessages.ButtonMessages.PageUp, Me.btnScrollPageUp, True)
            GlobalMessages.ApplySettings(GlobalMessages.ButtonMessages.PageDown, Me.btnScrollPageDown, True)
            GlobalMessages.ApplySettings(GlobalMessages.ButtonMessages.Search, Me.btnSearch, True)
            GlobalMessages.ApplySettings(GlobalMessages.TextBoxStates.Default_, Me.txtSearch)

            ' The list is built up front when a choice is already known and can be shown, or when
            ' search-first mode is off. Otherwise it stays empty until the first search builds it.
            If (CanAutoPopulate AndAlso Main.o.CurrentUser.GuestToSeeContactSys > 0) OrElse Main.o.CurrentUser.GuestToSeeGroupSys > 0 Then
                Me.BuildContacts()
            ElseIf Not g_ShowHereToSeeAfterSearch Then
                Me.BuildContacts()
            End If

            Main.o.LoadForm.MainBackground(Me)
            Me.lsvContacts.Focus()
        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub

    Private Sub lsvContacts_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles lsvContacts.KeyPress
        Try
            ' Enter in the list acts as Next.
            If e.KeyChar = ControlChars.Cr Then
                ' trigger enter key press to continue
                cmdNext_Click(sender, e)
            End If
        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub

    Private Sub btnScrollPageUp_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnScrollPageUp.Click
        Try
            ' The list is focused first so the sent page key scrolls it.
            Me.lsvContacts.Focus()
            SendKeys.SendWait("{PGUP}")
        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub

    Private Sub btnScrollPageDown_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnScrollPageDown.Click
        Try
            Me.lsvContacts.Focus()
            SendKeys.SendWait("{PGDN}")
        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Hides the keyboard and then filters the list with the current search text.
    ''' </summary>
    Private Sub btnSearch_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSearch.Click
        Try
            Me.KeyboardVisible = False
            Me.lblError.ResetText()
            ResetTimer()

            ' For pre-registration, the search is skipped when the focused item already holds the
            ' stored group ID (subitem 1, group mode) or the stored contact ID (subitem 3). This
            ' keeps the existing selection.
            If Main.o.CurrentUser.IsPreRegistration Then
                If (Me.lsvContacts?.FocusedItem IsNot Nothing) Then
                    If Me.filterType <> VisitorContactToSeeOptions.ContactListView AndAlso (Me.lsvContacts.FocusedItem.SubItems.Count > 1) Then
                        If CLng(Me.lsvContacts.FocusedItem.SubItems(1).Text) = String.Format($"{Main.o.CurrentUser.GuestToSeeGroupSys}") Then
                            Return
                        End If
                    End If

                    If (Me.lsvContacts.FocusedItem.SubItems.Count > 3) Then
                        If CLng(Me.lsvContacts.FocusedItem.SubItems(3)?.Text) = String.Format($"{Main.o.CurrentUser.GuestToSeeContactSys}") Then
                            Return
                        End If
                    End If
                End If
            End If

            Me.FilterList()
        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub

    Private Sub txtSearch_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtSearch.Click
        Try
            ' Pre-registration never shows the on-screen keyboard.
            Me.KeyboardVisible = Not Main.o.CurrentUser.IsPreRegistration

            ' A list built in search-first mode may hold only the one pre-selected row. Clearing
            ' allItems when it has fewer items than the table has rows makes the next FilterList
            ' rebuild the full list.
            If g_GuestHereToSeeList IsNot Nothing AndAlso Me.allItems.Count < g_GuestHereToSeeList.Rows.Count Then
                Me.allItems.Clear()
            End If
        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub

    Private Sub keyboardControl_KeyboardKeyClick(ByVal sender As Object, ByVal e As HelperLibrary.Keyboard.KeyboardEventArgs) Handles keyboardControl.KeyboardKeyClick
        Try
            ' Disabled keys and keys that are not character keys are ignored. txtSearch gets focus
            ' before the key is sent. "Clear", in any letter case, empties the search box.
            If Not e.KeyboardKey Is Nothing Then
                If Not e.KeyboardKey.Enabled Then Return
                If e.KeyboardKey.KeyType <> HelperLibrary.Keyboard.KeyboardControl.AdvancedKeyType.KeyboardKey Then Return

                ResetTimer()
                Me.txtSearch.Focus()

                If String.Compare(e.KeyboardKey.Value, "Clear", True) = 0 Then
                    Me.txtSearch.ResetText()
                Else
                    HelperLibrary.Keyboard.HelperMethods.SendKeyStrokes(keyboardControl, e.KeyboardKey)
                End If
            End If
        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub

    Private Sub txtSearch_KeyUp(ByVal sender As Object, ByVal e As KeyEventArgs) Handles txtSearch.KeyUp
        Try
            If e.Handled Then Return

            ' Enter typed in the search box runs a search. The key is then marked handled so this
            ' handler ignores it if it is raised again.
            If txtSearch.Focused AndAlso e.KeyCode = Keys.Enter Then
                Me.btnSearch_Click(Me, EventArgs.Empty)
                e.Handled = True
            End If
        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub

End Class
