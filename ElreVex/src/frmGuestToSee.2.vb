' Lets a guest pick whom they are here to see, either a contact or a group depending on the
' profile's filter type, and stores that choice both on o.CurrentUser and as a row in
' g_GuestQuestionAnswers. On load, GetHereToSeeDetails reads the profile into filterType and
' statusEnabled, the columns are sized from those values, and BuildContacts fills allItems and the
' list view from g_GuestHereToSeeList. When g_ShowHereToSeeAfterSearch is set, the list is built
' at load only if a contact was already chosen; otherwise it stays empty until FilterList runs a
' search. The SelectedIndexChanged handler turns the selected row into the stored answer. An
' on-screen keyboard panel swaps places with the list through KeyboardVisible, and while it is
' open, Back and Next close it or search instead of navigating.
Imports System.Data
Imports DAEIOBoard
Imports DAEIOBoard.BasicData
Imports HelperLibrary
Imports SharedFunctions
Imports System.Collections.Generic
Imports System.Linq
Imports HelperLibrary.Keyboard

Public Class frmGuestToSee
    Inherits frmGuestBase

    ''' <summary>
    ''' Read from the profile's FilterType column. It decides the row layout: contact rows keep
    ''' their id in sub-item 3, and group rows keep theirs in sub-item 1.
    ''' </summary>
    Private filterType As VisitorContactToSeeOptions

    ''' <summary>
    ''' Read from ShowContactStatus and used only in Load, where it gives the status column a third
    ''' of the width instead of zero.
    ''' </summary>
    Private statusEnabled As Boolean = False

    Private m_keyboardVisible As Boolean = False
    Public Property KeyboardVisible() As Boolean
        Get
            Return m_keyboardVisible
        End Get
        Set(ByVal value As Boolean)
            ' HandleControls runs only on a real change, so repeated assignments of the same
            ' value, such as the one in every search, cause no extra layout work.
            If m_keyboardVisible <> value Then
                m_keyboardVisible = value
                HandleControls()
            End If
        End Set
    End Property

    ''' <summary>
    ''' The keyboard panel and the list take turns being visible. The page buttons follow the list
    ''' because they work by sending keys to it.
    ''' </summary>
    Public Sub HandleControls()
        panelKeyBoard.Visible = KeyboardVisible

        lsvContacts.Visible = Not KeyboardVisible

        btnScrollPageUp.Visible = lsvContacts.Visible
        btnScrollPageDown.Visible = lsvContacts.Visible
    End Sub

    Private Sub cmdBack_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdBack.Click
        Try
            ' The first Back press with the keyboard open only hides it and returns focus to the
            ' list; a later press leaves the form.
            If KeyboardVisible Then
                KeyboardVisible = False
                lsvContacts.Focus()
            Else
                Main.o.LoadForm.GuestBackButton(False, Me)
                GuestToSeeForm = Nothing
            End If
        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub


    Private Sub cmdNext_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdNext.Click
        Try
            ' While the keyboard is open, Next runs the search and hides the keyboard without
            ' advancing.
            If KeyboardVisible Then
                btnSearch_Click(sender, e)

                Return
            End If
            lblError.Text = ""
            ' Advancing is blocked only when the question is required and neither a contact id nor
            ' a group id is stored. For an optional question the None row, whose id is 0, lets the
            ' guest continue with no choice.
            If o.CurrentUser.GuestToSeeContactSys <= 0 AndAlso o.CurrentUser.GuestToSeeGroupSys <= 0 AndAlso QuestionRequired Then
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
    ''' Overridable so a derived form can supply its own text for the None row; BuildContacts is its
    ''' only reader here.
    ''' </summary>
    Protected Overridable ReadOnly Property NoneOptionLabelMessage() As GlobalMessages.LabelMessages
        Get
            Return GlobalMessages.LabelMessages.GuestOptionButtonFieldNoneOption
        End Get
    End Property

    Public Sub GetHereToSeeDetails()
        Try

            ' The next two lines read FilterType and ShowContactStatus from
            ' g_GuestHereToSeeProfile. If anything here throws, the error is logged and shown, and
            ' filterType and statusEnabled keep their previous values.
            SetGuestHereToSeeProfile(Question.DisplayQuestion, Question.ExtendedProperties.GetValue(Of Integer)(ExtendedProperties.VisitorContactToSeeOptionSys))

            'Populate the ListView Box
            filterType = CInt(g_GuestHereToSeeProfile.Item("FilterType"))
            statusEnabled = CBool(g_GuestHereToSeeProfile.Item("ShowContactStatus"))

        Catch ex As Exception
            Log.WriteLine(ex)
            AdvMessageBox.Show(ex, "Error", AdvMessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Rebuilds allItems from scratch. Contact rows hold the last name as text, then first name,
    ''' status and contact id as sub-items 1 to 3; group rows hold the group name and then the group
    ''' id as sub-item 1. The Tag holds the same id in both layouts.
    ''' </summary>
    Public Sub BuildContacts()
        Cursor.Current = Cursors.WaitCursor

        Dim item As ListViewItem

        Try
            lsvContacts.SelectedItems.Clear()
            lsvContacts.Items.Clear()
            allItems.Clear()

            ' An optional question gets a leading None row with Tag 0. It has the same sub-item
            ' count as real rows, with blanks and "0", so the fixed sub-item indexes used for ids
            ' elsewhere still work on it.
            If Not QuestionRequired Then
                item = New ListViewItem
                If filterType = VisitorContactToSeeOptions.BYContact Then
                    item.Text = GlobalMessages.GetText(NoneOptionLabelMessage)
                    item.Tag = 0
                    item.SubItems.Add("")
                    item.SubItems.Add("")
                    item.SubItems.Add(CStr(0))
                    item.SubItems.Add(CStr(0))
                Else
                    item.Text = GlobalMessages.GetText(NoneOptionLabelMessage)
                    item.Tag = 0
                    item.SubItems.Add(CStr(0))
                End If
                allItems.Add(item)
            End If

            If Not g_GuestHereToSeeList Is Nothing AndAlso g_GuestHereToSeeList.Rows.Count > 0 Then
                For Each dr As DataRow In g_GuestHereToSeeList.Rows
                    ' The null check is on ContactSys in both modes, so a group row is listed only
                    ' when its ContactSys is not null.
                    If IsDBNull(dr.Item("ContactSys")) = False Then

                        item = New ListViewItem

                        ' Turning this off lets sub-item 2 keep its status colour and lets
                        ' SetAlternateRowColor colour sub-item 1 separately from the item.
                        item.UseItemStyleForSubItems = False

                        If filterType = VisitorContactToSeeOptions.BYContact Then
                            item.Text = o.DataAccess.DBOStr(dr.Item("LastName"))
                            item.Tag = Convert.ToInt32(dr.Item("ContactSys"))
                            item.SubItems.Add(o.DataAccess.DBOStr(dr.Item("FirstName")))
                            item.SubItems.Add(o.DataAccess.DBOStr(dr.Item("Status")))
                            ' The status cell is shaded with the row's ColorCode, with White
                            ' passed to ParseColor as the fallback.
                            item.SubItems(2).BackColor = ExtendedGraphics.ParseColor(o.DataAccess.DBOStr(dr.Item("ColorCode")), Color.White)
                            ' The id is also kept as text because the selection code reads it back
                            ' with CLng from the sub-item text, not from the Tag.
                            item.SubItems.Add(CStr(o.DataAccess.DBOLong(dr.Item("ContactSys"))))
                        Else
                            item.Text = CStr(o.DataAccess.DBOStr(dr.Item("GroupName")))
                            item.Tag = Convert.ToInt32(dr.Item("GroupSys"))
                            item.SubItems.Add(CStr(o.DataAccess.DBOLong(dr.Item("GroupSys"))))
                        End If

                        allItems.Add(item)
                    End If
                Next
            End If

            ' Layout and painting are suspended across the bulk add, the row colouring and the
            ' initial selection, so the list is redrawn once.
            lsvContacts.SuspendLayout()
            lsvContacts.BeginUpdate()
            lsvContacts.Items.AddRange(allItems.ToArray())

            SetAlternateRowColor()

            SelectToSeeItemAndEnsureVisibility()

            lsvContacts.EndUpdate()
            lsvContacts.ResumeLayout()

            lsvContacts.Focus()

        Catch ex As Exception
            Log.WriteLine(ex)
            AdvMessageBox.Show(ex, "Error", AdvMessageBoxIcon.Error)
        End Try

        Cursor.Current = Cursors.Default

    End Sub

    ''' <summary>
    ''' Holds the full, unfiltered set of rows. FilterList adds these same ListViewItem instances
    ''' back into the list view, so a selected item can be found again by reference after filtering.
    ''' </summary>
    Private allItems As New List(Of ListViewItem)()

    Private Sub FilterList()
        Dim searchText As String = txtSearch.Text.ToLower()
        Dim shouldAdd As Boolean

        Dim filteredItems = New List(Of ListViewItem)()
        Dim currSelectedItem As ListViewItem = Nothing

        ' In search-first mode a too-short search is refused and the list is left as it was. For
        ' example, with g_MinSearchChars at 3, a search for "jo" only shows the message.
        If g_ShowHereToSeeAfterSearch AndAlso searchText.Length < g_MinSearchChars Then
            GlobalMessages.ApplySettings(GlobalMessages.LabelMessages.SearchRequiresMoreChars, lblError, True)
            Return
        End If

        ' In search-first mode the cache can still be empty here. BuildContacts then fills it and
        ' the list view, and the list view is replaced by the filtered result below.
        If allItems Is Nothing OrElse allItems.Count = 0 Then
            BuildContacts()
        End If

        For Each item In allItems
            ' A blank search keeps every row.
            If String.IsNullOrWhiteSpace(searchText) Then
                shouldAdd = True
            Else
                ' Case-insensitive substring match on "last, first last". For last name Doe and
                ' first name Jane the string is "doe, jane doe", so "jane d", "doe, j" and "doe"
                ' all match. For group rows sub-item 1 is the group id, so digits of the id also
                ' match.
                shouldAdd = String.Format("{0}, {1} {0}", item.Text.ToLower(), item.SubItems(1).Text.ToLower()).Contains(searchText)
            End If

            If shouldAdd Then
                filteredItems.Add(item)
            End If
        Next

        'Save the current selection (if any)
        If lsvContacts.SelectedItems.Count > 0 Then
            ' The selected instance is kept because clearing the items drops the selection; it is
            ' restored below only if it survived the filter.
            currSelectedItem = lsvContacts.SelectedItems(0)
        End If

        lsvContacts.SelectedItems.Clear()
        lsvContacts.Items.Clear()

        lsvContacts.SuspendLayout()
        lsvContacts.BeginUpdate()
        lsvContacts.Items.AddRange(filteredItems.ToArray())

        SetAlternateRowColor()

        ' IndexOf gives -1 when nothing was selected or the selected row was filtered out, and
        ' then nothing is reselected.
        Dim currSelectedIndex As Integer = lsvContacts.Items.IndexOf(currSelectedItem)

        If currSelectedIndex >= 0 Then
            lsvContacts.EnsureVisible(currSelectedIndex)
            lsvContacts.SelectedIndices.Add(currSelectedIndex)
            lsvContacts.FocusedItem = currSelectedItem
            lsvContacts.Focus()
        End If

        If filteredItems.Count = 0 Then
            GlobalMessages.ApplySettings(GlobalMessages.LabelMessages.NoResultsFoundTryDifferentName, lblError, True)
        Else
            lblError.ResetText()
        End If

        lsvContacts.EndUpdate()
        lsvContacts.ResumeLayout()
    End Sub

    ''' <summary>
    ''' Colours rows by their position in the list as it stands now, so filtering recomputes the
    ''' stripes. For example, indexes 1 and 3 turn LightGray while 0 and 2 take the list's own
    ''' background. Only the item and sub-item 1 are recoloured, so the status cell keeps its
    ''' ColorCode shade.
    ''' </summary>
    Private Sub SetAlternateRowColor()
        For i As Integer = 0 To lsvContacts.Items.Count - 1
            'Set the background back to alternate colors
            If i Mod 2 <> 0 Then
                lsvContacts.Items(i).BackColor = Color.LightGray
                lsvContacts.Items(i).SubItems(1).BackColor = Color.LightGray
            Else
                lsvContacts.Items(i).BackColor = lsvContacts.BackColor
                lsvContacts.Items(i).SubItems(1).BackColor = lsvContacts.BackColor
            End If
        Next
    End Sub

    ''' <summary>
    ''' Selects the row whose stored id matches o.CurrentUser, reading sub-item 3 in contact mode
    ''' and sub-item 1 in group mode, and falls back to the None row.
    ''' </summary>
    Private Sub SelectToSeeItemAndEnsureVisibility()
        Try
            ' Clearing the selection resets the stored answer, so the stored ids are kept first.
            Dim storedContactSys As Long = o.CurrentUser.GuestToSeeContactSys
            Dim storedGroupSys As Long = o.CurrentUser.GuestToSeeGroupSys
            lsvContacts.SelectedItems.Clear()

            Try

                'Default the currently selected item
                If filterType = VisitorContactToSeeOptions.BYContact Then
                    ' The stored contact is looked up whenever the list has rows.
                    If storedContactSys > 0 AndAlso lsvContacts.Items.Count > 0 Then
                        For i As Integer = 0 To lsvContacts.Items.Count - 1
                            ' The None row's "0" keeps this CLng valid; it never matches because
                            ' storedContactSys must be above 0 to get here.
                            If CLng(lsvContacts.Items(i).SubItems(3).Text) = storedContactSys Then
                                lsvContacts.Items(i).Selected = True
                                lsvContacts.EnsureVisible(i)
                                Exit For
                            End If
                        Next
                    End If
                Else
                    If storedGroupSys > 0 AndAlso lsvContacts.Items.Count > 0 Then
                        For i As Integer = 0 To lsvContacts.Items.Count - 1
                            If CLng(lsvContacts.Items(i).SubItems(1).Text) = storedGroupSys Then
                                lsvContacts.Items(i).Selected = True
                                lsvContacts.EnsureVisible(i)
                                Exit For
                            End If
                        Next
                    End If
                End If
            Catch ex As Exception
                Log.WriteLine(ex)
            End Try

            ' If no stored id matched and the first row is the None row, that row is selected. On
            ' an empty list, Items(0) throws, and the outer handler logs it and clears the
            ' selection.
            If lsvContacts.SelectedIndices.Count = 0 AndAlso Convert.ToInt32(lsvContacts.Items(0).Tag) = 0 Then
                lsvContacts.Items(0).Selected = True
                lsvContacts.EnsureVisible(0)
            End If
        Catch ex As Exception
            Log.WriteLine(ex)
            lsvContacts.SelectedItems.Clear()
        End Try
    End Sub

    Private Sub lsvGuests_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lsvContacts.SelectedIndexChanged
        Try
            MyBase.ResetTimer()

            o.Functions.ManageListViewSelectionColors(lsvContacts)

            'Get the selected group or contact id
            Dim scrollerSelected As Boolean = (lsvContacts.SelectedIndices.Count = 1 AndAlso Convert.ToInt32(lsvContacts.SelectedItems(0).Tag) <> 0)
            Dim selectedOptionID As Integer = 0
            Dim selectedOptionText As String = String.Empty

            ' The stored choice is wiped first, so no selection, the None row, or a parse error
            ' caught below all leave zero ids and empty names.
            o.CurrentUser.GuestToSeeContactSys = 0
            o.CurrentUser.GuestToSeeName = ""
            o.CurrentUser.GuestToSeeGroupSys = 0
            o.CurrentUser.GuestToSeeGroupName = ""

            If scrollerSelected Then
                Try
                    If filterType = VisitorContactToSeeOptions.BYContact Then
                        'Get the group or contact id
                        o.CurrentUser.GuestToSeeContactSys = CLng(lsvContacts.Items(lsvContacts.SelectedIndices(0)).SubItems(3).Text)
                        ' Stored as "First Last", trimmed so a blank first name leaves no leading
                        ' space.
                        o.CurrentUser.GuestToSeeName = Trim(lsvContacts.Items(lsvContacts.SelectedIndices(0)).SubItems(1).Text & " " & lsvContacts.Items(lsvContacts.SelectedIndices(0)).Text)
                        o.CurrentUser.GuestToSeeGroupSys = 0
                        o.CurrentUser.GuestToSeeGroupName = ""

                        ' The Long id is narrowed with CInt for the answer row's option id.
                        selectedOptionID = CInt(o.CurrentUser.GuestToSeeContactSys)
                        selectedOptionText = o.CurrentUser.GuestToSeeName
                    Else
                        o.CurrentUser.GuestToSeeContactSys = 0
                        o.CurrentUser.GuestToSeeName = ""
                        o.CurrentUser.GuestToSeeGroupSys = CLng(lsvContacts.Items(lsvContacts.SelectedIndices(0)).SubItems(1).Text)
                        ' The group name gets " Group" appended, so a group named Sales is stored
                        ' as "Sales Group".
                        o.CurrentUser.GuestToSeeGroupName = lsvContacts.Items(lsvContacts.SelectedIndices(0)).SubItems(0).Text & " Group"

                        selectedOptionID = CInt(o.CurrentUser.GuestToSeeGroupSys)
                        selectedOptionText = o.CurrentUser.GuestToSeeGroupName
                    End If

                Catch ex As Exception
                    Log.WriteLine(ex)
                End Try
            End If

            ' Any negative contact id is normalised to 0 with an empty name.
            If o.CurrentUser.GuestToSeeContactSys <= 0 Then
                o.CurrentUser.GuestToSeeContactSys = 0
                o.CurrentUser.GuestToSeeName = ""
            End If

            ' CurrentAnswer is updated in place when it exists; otherwise a new row is filled and
            ' added to g_GuestQuestionAnswers at the end.
            Dim drCurrAnswer As DataRow = CurrentAnswer
            Dim isUpdate As Boolean = drCurrAnswer IsNot Nothing
            If drCurrAnswer Is Nothing Then
                drCurrAnswer = g_GuestQuestionAnswers.NewRow
            End If
            drCurrAnswer.Item("QuestionAnswerSys") = 0
            drCurrAnswer.Item("QuestionSys") = QuestionSys
            drCurrAnswer.Item("GuestLogSys") = 0
            drCurrAnswer.Item("QuestionText") = QuestionText

            ' With no choice, the option id, the answer and the database value are all set to
            ' DBNull.
            If selectedOptionID > 0 Then
                drCurrAnswer.Item("CustomColumnOptionSys") = selectedOptionID
                drCurrAnswer.Item("Answer") = selectedOptionText
                drCurrAnswer.Item("CustomColumnValueToDBType") = selectedOptionText
            Else
                drCurrAnswer.Item("CustomColumnOptionSys") = DBNull.Value
                drCurrAnswer.Item("Answer") = DBNull.Value
                drCurrAnswer.Item("CustomColumnValueToDBType") = DBNull.Value
            End If
            drCurrAnswer.Item("IsSystem") = IsSystemQuestion
            drCurrAnswer.Item("CustomColumnSys") = CustomColumnSys
            drCurrAnswer.Item("MappedColumnName") = MappedColumnName

            If Not isUpdate Then
                g_GuestQuestionAnswers.Rows.Add(drCurrAnswer)
            End If
        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub

    Private Sub frmGuestToSee_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Activated
        Try
            'Update the button text
            GlobalMessages.ApplySettings(GlobalMessages.ButtonMessages.GuestToSeeBack, cmdBack, True)
            GlobalMessages.ApplySettings(GlobalMessages.ButtonMessages.GuestToSeeNext, cmdNext, True)
            lsvContacts.Focus()

        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub

    Private Sub frmGuestToSee_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            Log.WriteLine("Loading GuestToSee Form")

            lblError.Text = ""

            'Resize the form to match the current screen size.
            globalClass.ResizeFormControls(Me, 16.0F)

            'Populate the ListView Box
            GetHereToSeeDetails()

            lsvContacts.Activation = ItemActivation.OneClick

            'Alter the widths of the columns that we want
            If filterType = VisitorContactToSeeOptions.BYGroup Then
                lsvContacts.Columns(0).Text = "Group Name"
                lsvContacts.Columns(0).Width = lsvContacts.Width - 5
                lsvContacts.Columns(1).Width = 0
                lsvContacts.Columns(2).Width = 0
            ElseIf statusEnabled Then
                lsvContacts.Columns(0).Width = CInt(lsvContacts.Width / 3 - 10)
                lsvContacts.Columns(1).Width = CInt(lsvContacts.Width / 3 - 10)
                lsvContacts.Columns(2).Width = CInt(lsvContacts.Width / 3 - 10)
            Else
                lsvContacts.Columns(0).Width = CInt(lsvContacts.Width / 2 - 15)
                lsvContacts.Columns(1).Width = CInt(lsvContacts.Width / 2 - 15)
                lsvContacts.Columns(2).Width = 0
            End If

            ' If the label/textbox has a scrollbar, let's adjust the width a bit so we don't see that scrollbar.
            Dim scrollWidth As Integer = SystemInformation.VerticalScrollBarWidth

            ' Right padding of one scrollbar width keeps the question text clear of the vertical
            ' scrollbar. The label's maximum width is narrowed to match, and a maximum height of 0
            ' leaves its height unlimited.
            tblPanelQuestionText.Padding = New System.Windows.Forms.Padding(0, 0, scrollWidth, 0)

            tblPanelQuestionText.HorizontalScroll.Enabled = False
            tblPanelQuestionText.HorizontalScroll.Visible = False

            lblWelcome.MaximumSize = New Size(tblPanelQuestionText.Width - scrollWidth, 0)

            lblWelcome.TextAlign = QuestionTextAlignment

            'Get welcome text
            If Not String.IsNullOrEmpty(QuestionText) Then
                GlobalMessages.ApplySettings(GlobalMessages.LabelMessages.VisitorQuestionLabel, lblWelcome, True)
                lblWelcome.Text = QuestionText
            Else
                GlobalMessages.ApplySettings(GlobalMessages.LabelMessages.SelectWhoYouAreHereToSeeBelow, lblWelcome, True)

                ' When the default message comes with black text on a transparent background, the
                ' VisitorQuestionLabel styling is applied instead, but the default message's text
                ' is put back.
                If lblWelcome.ForeColor.ToArgb() = Color.Black.ToArgb() Then
                    If lblWelcome.BackColor.ToArgb() = Color.Transparent.ToArgb() Then

                        Dim welcome As String = lblWelcome.Text

                        GlobalMessages.ApplySettings(GlobalMessages.LabelMessages.VisitorQuestionLabel, lblWelcome, True)

                        lblWelcome.Text = welcome
                    End If
                End If
            End If

            GlobalMessages.ApplySettings(GlobalMessages.CustomControls.Keyboard, keyboardControl)

            GlobalMessages.ApplySettings(GlobalMessages.ButtonMessages.PageUp, btnScrollPageUp, True)
            GlobalMessages.ApplySettings(GlobalMessages.ButtonMessages.PageDown, btnScrollPageDown, True)

            GlobalMessages.ApplySettings(GlobalMessages.ButtonMessages.Search, btnSearch, True)

            GlobalMessages.ApplySettings(GlobalMessages.TextBoxStates.Default_, txtSearch)

            ' Without search-first mode the list is built at once. In search-first mode it is
            ' built only when a contact was already chosen, and then narrowed to that contact.
            If Not g_ShowHereToSeeAfterSearch Then
                BuildContacts()

            ElseIf o.CurrentUser.GuestToSeeContactSys > 0 Then
                BuildContacts()

                ' Find the selected contact.
                For Each item In allItems
                    ' Tag holds the row's id, so this finds the stored contact's row. The search
                    ' text becomes "First Last", which FilterList matches inside "last, first
                    ' last".
                    If item.Tag = o.CurrentUser.GuestToSeeContactSys Then
                        txtSearch.Text = item.SubItems(1).Text & " " & item.Text
                        Exit For
                    End If
                Next

                ' Filter the list based on the previously selected contact.
                If Not String.IsNullOrWhiteSpace(txtSearch.Text) Then
                    FilterList()
                    ' FilterList narrows the list to the text, then the stored contact is selected
                    ' among the remaining rows.
                    SelectToSeeItemAndEnsureVisibility()
                Else
                    ' No selected contact. Clear the contact list.
                    lsvContacts.SelectedItems.Clear()
                    lsvContacts.Items.Clear()
                    allItems.Clear()
                End If
            End If

            Main.o.LoadForm.MainBackground(Me)

            lsvContacts.Focus()

        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub

    Private Sub lsvContacts_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles lsvContacts.KeyPress
        Try
            ' Enter in the list acts like Next.
            If e.KeyChar = ChrW(Keys.Enter) Then
                cmdNext_Click(sender, e)
            End If
        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub

    Private Sub btnScrollPageUp_Click(sender As Object, e As EventArgs) Handles btnScrollPageUp.Click
        Try
            lsvContacts.Focus()
            ' The list gets focus first so the PageUp key sent by SendWait scrolls it.
            SendKeys.SendWait("{PGUP}")
        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub

    Private Sub btnScrollPageDown_Click(sender As Object, e As EventArgs) Handles btnScrollPageDown.Click
        Try
            lsvContacts.Focus()
            ' Same as page up, sending PageDown to the focused list.
            SendKeys.SendWait("{PGDN}")
        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub

    Private Sub btnSearch_Click(sender As Object, e As EventArgs) Handles btnSearch.Click
        Try
            ' Hiding the keyboard first brings the list back into view before it is filtered.
            KeyboardVisible = False
            lblError.ResetText()
            ResetTimer()
            FilterList()
        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub

    Private Sub txtSearch_Click(sender As Object, e As EventArgs) Handles txtSearch.Click
        Try
            ' Tapping the search box opens the on-screen keyboard in place of the list.
            KeyboardVisible = True
        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub

    Private Sub keyboardControl_KeyboardKeyClick(sender As Object, e As KeyboardEventArgs) Handles keyboardControl.KeyboardKeyClick
        Try
            ' Only enabled keys of the FUNCTION type reach the code below; a missing key, a
            ' disabled key or any other key type returns at once.
            If e.KeyboardKey Is Nothing OrElse Not e.KeyboardKey.Enabled OrElse
                e.KeyboardKey.KeyType <> KeyboardControl.AdvancedKeyType.[FUNCTION] Then Return

            ResetTimer()
            ' The search box gets focus before anything is sent, because SendKeys types into
            ' whichever control has focus.
            txtSearch.Focus()

            ' A key whose value is "Clear", in any case, empties the box. Otherwise Shift or Caps
            ' Lock send UpperValue, or UpperText if that is empty, and without them Value is sent,
            ' or Text if that is empty.
            If String.Compare(e.KeyboardKey.Value, "Clear", True) = 0 Then
                txtSearch.ResetText()
            ElseIf keyboardControl.IsShiftPressed OrElse keyboardControl.IsCapsLockPressed Then
                If Not String.IsNullOrEmpty(e.KeyboardKey.UpperValue) Then
                    SendKeys.Send(e.KeyboardKey.UpperValue)
                ElseIf Not String.IsNullOrEmpty(e.KeyboardKey.UpperText) Then
                    SendKeys.Send(e.KeyboardKey.UpperText)
                End If
            ElseIf Not String.IsNullOrEmpty(e.KeyboardKey.Value) Then
                SendKeys.Send(e.KeyboardKey.Value)
            ElseIf Not String.IsNullOrEmpty(e.KeyboardKey.Text) Then
                SendKeys.Send(e.KeyboardKey.Text)
            End If
        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub

    Private Sub txtSearch_KeyUp(sender As Object, e As KeyEventArgs) Handles txtSearch.KeyUp
        Try
            If e.Handled Then
                Exit Sub
            End If

            ' Enter in the search box runs the same search as the button and marks the key as
            ' handled.
            If txtSearch.Focused AndAlso e.KeyCode = Keys.Enter Then
                btnSearch_Click(Me, EventArgs.Empty)

                e.Handled = True
            End If
        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub
End Class
