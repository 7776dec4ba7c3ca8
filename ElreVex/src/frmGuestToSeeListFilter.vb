' Lets the user choose which groups or which staff members a guest-here-to-see profile refers to,
' and saves that choice. On load, BuildContacts fills a checkbox list from the database and
' pre-checks the ids held in _contactToSeeList. Those ids come either from the constructor or from
' LoadList. ItemsBackup keeps every loaded row, while the list view shows only the rows that pass
' the search filter. The "all" checkbox and the item checkboxes keep each other in step by
' detaching each other's handlers. OK sets showAll and calls saveSelectedValues to replace the
' stored detail rows.
Imports DAEIOBoard
Public Class frmGuestToSeeListFilter
    ''' <summary>
    ''' Chooses between groups and staff for the caption, the stored procedure, the key column and
    ''' the option passed when saving.
    ''' </summary>
    Private _contactToSeeOption As VisitorContactToSeeOptions
    ''' <summary>
    ''' Entity ids to show as checked when the list is built; when it is Nothing, no item is
    ''' pre-checked.
    ''' </summary>
    Private _contactToSeeList As List(Of Integer)
    ''' <summary>
    ''' Profile key used by LoadList and saveSelectedValues; the caller must set it before either is
    ''' used.
    ''' </summary>
    Public guestHereToSeeProfileSys As Integer
    ''' <summary>
    ''' Set by OK: True when every loaded item is checked, including items hidden by the search, or
    ''' when no items were loaded.
    ''' </summary>
    Public showAll As Boolean
    ''' <summary>
    ''' Every loaded row keyed by entity id, so items removed from the view by a search keep their
    ''' checked state and can be shown again.
    ''' </summary>
    Private ItemsBackup As Dictionary(Of Integer, ListViewItem) = New Dictionary(Of Integer, ListViewItem)()

    Public ReadOnly Property ContactToSeeOption As VisitorContactToSeeOptions
        Get
            Return _contactToSeeOption
        End Get
    End Property

    Private Sub frmGuestToSeeListFilter_Activated(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Activated
        Try
            ' Button captions are reread from GlobalMessages each time the form is activated.
            cmdCancel.Text = GlobalMessages.GetText(GlobalMessages.ButtonMessages.Cancel)
            cmdOK.Text = GlobalMessages.GetText(GlobalMessages.ButtonMessages.OK)
        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub

    Public Sub New()
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub

    Public Sub New(ByVal contactToSeeOption As VisitorContactToSeeOptions)
        InitializeComponent()
        _contactToSeeOption = contactToSeeOption
        LoadList()
        ' Add any initialization after the InitializeComponent() call.
    End Sub

    ''' <summary>
    ''' Takes the preselected ids directly, so no database read is needed for them.
    ''' </summary>
    Public Sub New(ByVal contactToSeeOption As VisitorContactToSeeOptions, ByVal contactToSeeList As List(Of Integer))
        InitializeComponent()
        _contactToSeeOption = contactToSeeOption
        _contactToSeeList = contactToSeeList
        ' Add any initialization after the InitializeComponent() call.
    End Sub



    Private Sub frmGuestToSeeListFilter_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            Me.DoubleBuffered = True

            ' Prepare Caption

            If _contactToSeeOption = VisitorContactToSeeOptions.Group Then
                lblFilterContacts.Text = "Filter Groups:"
            Else
                lblFilterContacts.Text = "Filter Staff:"
            End If

            ' The check box is resized and shifted down 5 pixels after the general resize, so it
            ' stays 15 by 15.
            globalClass.ResizeFormControls(Me, 16)

            chkAllEntities.Width = 15
            chkAllEntities.Height = 15
            chkAllEntities.Location = New System.Drawing.Point(chkAllEntities.Location.X, chkAllEntities.Location.Y + 5)
            ' Set before BuildContacts attaches the CheckedChanged handler, so this assignment
            ' does not touch the items.
            chkAllEntities.Checked = False
            BuildContacts()
        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Loads the stored entity ids for guestHereToSeeProfileSys into _contactToSeeList. When that
    ''' key is zero or negative, it leaves the list unchanged. When the dataset is Nothing, it
    ''' leaves the list empty, because the new list is created before that check.
    ''' </summary>
    Public Sub LoadList()
        Try
            Dim dsList As DataSet

            'Clear the collections
            If guestHereToSeeProfileSys <= 0 Then Return
            dsList = daBoard.GetGuestHereToSeeProfileDetails(guestHereToSeeProfileSys)
            _contactToSeeList = New List(Of Integer)
            If dsList Is Nothing Then Return

            For Each Row As DataRow In dsList.Tables(0).Rows
                ' Only the first table's EntitySys column is read; each value is converted
                ' implicitly to Integer.
                _contactToSeeList.Add(Row("EntitySys"))
            Next

        Catch ex As Exception

            Log.WriteLine(ex)
            AdvMessageBox.Show(ex, "Error Loading List", HelperLibrary.AdvMessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub cmdOK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdOK.Click

        Try

            ' The Finally restores the cursor even when the save throws.
            Cursor.Current = Cursors.WaitCursor
            Try
                showAll = True
                ' Any unchecked item ends the scan; with three items and one unchecked, showAll
                ' becomes False.
                For Each item In ItemsBackup.Values
                    If item.Checked = False Then
                        showAll = False
                        Exit For
                    End If
                Next
                saveSelectedValues()
                ' Reached only when the save succeeds; on an exception the message is shown and
                ' the form stays open.
                Me.DialogResult = System.Windows.Forms.DialogResult.OK

            Finally
                Cursor.Current = Cursors.Default
            End Try

        Catch ex As Exception

            AdvMessageBox.Show(New Exception("Failed to save question data", ex), "Error", HelperLibrary.AdvMessageBoxIcon.Error)

        End Try
    End Sub

    ''' <summary>
    ''' Always deletes the existing detail rows first, so each save replaces the old selection. Rows
    ''' are inserted only when showAll is False and at least one item is checked. Example: items 5,
    ''' 8 and 9 with 5 and 9 checked insert {5, 9}. When every item is checked, or when none is, no
    ''' rows are inserted.
    ''' </summary>
    Public Sub saveSelectedValues()
        daBoard.DeleteGuestHereToSeeProfileDetails(guestHereToSeeProfileSys)
        Dim list As List(Of Integer)
        If showAll = False Then
            list = New List(Of Integer)
            For Each item In ItemsBackup.Values
                If item.Checked Then
                    ' Tag holds the entity id set in BuildContacts.
                    list.Add(item.Tag)
                End If
            Next
            If list.Count > 0 Then
                daBoard.InsertGuestHereToSeeProfileDetails(guestHereToSeeProfileSys, _contactToSeeOption, list)
            End If
        End If
    End Sub

    Private Sub cmdCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdCancel.Click

        Try
            Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Build the list of active contacts
    ''' </summary>
    Private Sub BuildContacts()

        Try

            Dim ds As DataSet, li As ListViewItem
            Dim header As Object
            Dim keyId As Long

            Me.lsvContacts.SuspendLayout()
            lsvContacts.Clear()
            lsvContacts.View = View.Details
            lsvContacts.MultiSelect = False
            lsvContacts.CheckBoxes = True
            lsvContacts.FullRowSelect = True

            header = New ColumnHeader()
            header.Text = ""
            header.TextAlign = HorizontalAlignment.Left
            ' The first column is left blank for the checkbox; the name column takes the rest, for
            ' example 330 when the list is 400 wide.
            header.Width = 40
            Me.lsvContacts.Columns.Add(header)

            header = New ColumnHeader()
            header.Text = "Name"
            header.TextAlign = HorizontalAlignment.Left
            header.Width = lsvContacts.Width - 70
            Me.lsvContacts.Columns.Add(header)

            ' Groups come from eb_GetOrganizationGroups; staff come from eb_GetUserStatuses with
            ' extra filters and ordering.
            g_strSQL = "EXEC " & IIf(_contactToSeeOption = VisitorContactToSeeOptions.Group, "eb_GetOrganizationGroups", "eb_GetUserStatuses")

            ' Add the filters
            g_strSQL = g_strSQL & "  @OrganizationSys = " & o.DataAccess.DBInNum(CStr(g_OrganizationSys), False)
            If _contactToSeeOption <> VisitorContactToSeeOptions.Group Then
                g_strSQL = g_strSQL & ", @UserTypeSys = 1"
                g_strSQL = g_strSQL & ", @Invisible = 0"
                g_strSQL = g_strSQL & ", @OrderByClause = 'LastName, FirstName'"
            End If

            ds = o.DataAccess.LoadSQLFromWeb(g_strSQL)

            ' A load error is shown, but the method still goes on to read whatever dataset was
            ' returned.
            If Not o.DataAccess.exFromLoadSQL Is Nothing Then
                AdvMessageBox.Show(o.DataAccess.exFromLoadSQL)
            End If

            If ds.Tables.Count = 0 Then Return

            For Each Row As DataRow In ds.Tables(0).Rows

                If _contactToSeeOption = VisitorContactToSeeOptions.Group Then

                    keyId = o.DataAccess.DBOLong(Row("GroupSys"))

                Else

                    keyId = o.DataAccess.DBOLong(Row("ContactSys"))

                End If

                ' Rows whose id is already loaded are skipped, so an id never appears twice in the
                ' list or in the backup.
                If ItemsBackup.ContainsKey(keyId) = False Then
                    li = New ListViewItem
                    ' Add the icon = empty
                    li.Text = ""

                    If _contactToSeeOption = VisitorContactToSeeOptions.Group Then
                        li.SubItems.Add(o.DataAccess.DBOStr(Row("Name")))
                    Else
                        ' The Name sub-item is column 1, which the search in btnSearch_Click
                        ' matches against.
                        li.SubItems.Add(o.DataAccess.DBOStr(Row("FirstName")) + " " + o.DataAccess.DBOStr(Row("LastName")))
                    End If

                    li.Tag = keyId
                    ' Preselects the ids from LoadList or the constructor. When
                    ' _contactToSeeList is not set, nothing is preselected.
                    li.Checked = _contactToSeeList IsNot Nothing AndAlso _contactToSeeList.Contains(keyId)

                    lsvContacts.Items.Add(li)
                    ItemsBackup.Add(keyId, li)
                End If
            Next


            ' Add the event handlers
            AddHandler lsvContacts.ItemChecked, AddressOf lsvContacts_ItemChecked

            ' Handlers are attached after the items are filled, so the initial Checked values
            ' raise no events.
            AddHandler chkAllEntities.CheckedChanged, AddressOf chkAllEntities_CheckedChanged

            ' An empty list also gives 0 = 0 and checks the box; because the handler is already
            ' attached, this checks every shown item.
            If lsvContacts.CheckedItems.Count = lsvContacts.Items.Count Then
                chkAllEntities.Checked = True
            End If
            lsvContacts.ResumeLayout()

        Catch ex As Exception

            Log.WriteLine(ex)
            AdvMessageBox.Show(ex, "Error", HelperLibrary.AdvMessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub lsvContacts_ItemChecked(ByVal sender As Object, ByVal e As System.Windows.Forms.ItemCheckedEventArgs)

        Try
            ' Detached so that setting the box below does not run chkAllEntities_CheckedChanged,
            ' which would overwrite every item with the box's state.
            RemoveHandler chkAllEntities.CheckedChanged, AddressOf chkAllEntities_CheckedChanged 'no need to fire select all event 
            ItemsBackup(e.Item.Tag).Checked = e.Item.Checked
            ' Compares against the visible items only, so after a search the box reflects the
            ' filtered view.
            If lsvContacts.CheckedItems.Count = lsvContacts.Items.Count Then
                chkAllEntities.Checked = True
            Else
                chkAllEntities.Checked = False
            End If
            AddHandler chkAllEntities.CheckedChanged, AddressOf chkAllEntities_CheckedChanged
        Catch ex As Exception

            Log.WriteLine(ex)
            AdvMessageBox.Show(ex, "Error", HelperLibrary.AdvMessageBoxIcon.Error)
        End Try

    End Sub

    Private Sub chkAllEntities_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            ' Detached so that checking each item does not recompute the box partway through the
            ' loop.
            RemoveHandler lsvContacts.ItemChecked, AddressOf lsvContacts_ItemChecked
            ' Only the items currently shown are changed; rows hidden by a search keep their state
            ' in ItemsBackup.
            For i As Integer = 0 To lsvContacts.Items.Count - 1

                lsvContacts.Items(i).Checked = chkAllEntities.Checked
                ItemsBackup(lsvContacts.Items(i).Tag).Checked = chkAllEntities.Checked
            Next

            AddHandler lsvContacts.ItemChecked, AddressOf lsvContacts_ItemChecked
        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub

    Private Sub lsvContacts_DrawColumnHeader(ByVal sender As Object, ByVal e As System.Windows.Forms.DrawListViewColumnHeaderEventArgs) Handles lsvContacts.DrawColumnHeader
        ' Header cells get a dark blue fill with white text.
        Using headerBrush As New SolidBrush(Color.FromArgb(8, 65, 120))
            e.Graphics.FillRectangle(headerBrush, e.Bounds)
        End Using
        e.Graphics.DrawString(e.Header.Text, e.Font, Brushes.White, e.Bounds)
    End Sub

    Private Sub lsvContacts_DrawItem(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DrawListViewItemEventArgs) Handles lsvContacts.DrawItem
        ' The default drawing is kept; only odd rows get a light tint, giving alternating row
        ' colours.
        e.DrawDefault = True
        If e.ItemIndex Mod 2 = 1 Then
            e.Item.BackColor = Color.FromArgb(247, 249, 252)
            e.Item.UseItemStyleForSubItems = True
        Else
            e.Item.BackColor = lsvContacts.BackColor
        End If
    End Sub

    ''' <summary>
    ''' Rebuilds the visible list from ItemsBackup. An empty search shows every row. Matching
    ''' ignores case, and g_UseStartsWithSearch picks prefix matching over substring matching.
    ''' Example: "smi" matches "John Smith" only in substring mode, while "jo" matches it in both
    ''' modes.
    ''' </summary>
    Private Sub btnSearch_Click(sender As Object, e As EventArgs) Handles btnSearch.Click
        lsvContacts.BeginUpdate()
        lsvContacts.Items.Clear()
        For Each include In ItemsBackup.Values
            If Not String.IsNullOrEmpty(txtSearch.Text) Then
                If g_UseStartsWithSearch Then
                    If Not include.SubItems(1).Text.ToLower.StartsWith(txtSearch.Text.ToLower) Then
                        Continue For
                    End If
                Else
                    If Not include.SubItems(1).Text.ToLower.Contains(txtSearch.Text.ToLower) Then
                        Continue For
                    End If
                End If

            End If
            lsvContacts.Items.Add(include)
        Next

        'ensure selection all change will not be fired 
        RemoveHandler chkAllEntities.CheckedChanged, AddressOf chkAllEntities_CheckedChanged
        If lsvContacts.CheckedItems.Count = lsvContacts.Items.Count Then
            chkAllEntities.Checked = True
        Else
            chkAllEntities.Checked = False
        End If
        AddHandler chkAllEntities.CheckedChanged, AddressOf chkAllEntities_CheckedChanged

        lsvContacts.EndUpdate()
    End Sub

    Private Sub txtSearch_Click(sender As Object, e As EventArgs) Handles txtSearch.Click
        Try
            ' The on-screen keyboard is opened only when no KeyboardForm exists yet, and it is
            ' bound to this text box and its MaxLength.
            If (KeyboardForm Is Nothing) Then
                KeyboardForm = New frmKeyBoard
                KeyboardForm.ShowKeyboard(DirectCast(sender, TextBox), DirectCast(sender, TextBox).MaxLength, False, False, HelperLibrary.Keyboard.KeyboardControl.KeyboardTypes.Name, GlobalMessages.Backgrounds.None)
            End If
        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub
End Class
