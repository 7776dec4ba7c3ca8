' Handles events and loads data for the form that adds or edits a view: column visibility, the
' display-type radio buttons, auto-scroll and grouping settings, and the status and group filter
' lists. A BackgroundWorker fetches the custom columns and data type formats into form fields. For
' an existing view it also fetches the view, its columns, its filters and its group-by headers.
' The completion handler then fills the status and group lists and loads the form for a new or an
' existing view. LoadStatuses and LoadGroups read dsViewFilters, so they only mark saved filters
' once the worker has filled that data set. Most handlers catch exceptions and log them rather
' than rethrowing.
Imports HelperLibrary
Imports System.ComponentModel
Imports DAEIOBoard
Imports DAEIOBoard.BasicData

Partial Public Class frmAddEditView
    Inherits System.Windows.Forms.Form

    Private Sub txtRepeatColumnSet_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            ' Guards against the event firing before the grid exists, then reuses the grid's
            ' mouse-move handler with Nothing for both arguments.
            If Me.dgvColumns IsNot Nothing Then
                dgvColumns_MouseMove(Nothing, Nothing)
            End If
        Catch exp As Exception
            Log.WriteLine(exp)
        End Try
    End Sub

    Private Sub cmdShowContextMenu_Click(ByVal sender As System.Object, _
                                         ByVal e As System.EventArgs) Handles cmdShowContextMenu.Click
        Try
            ' Opens the header context menu anchored to the button, offset 5 pixels right and down
            ' from its top-left corner.
            Me.cmsGridHeader.Show(Me.cmdShowContextMenu, New Point(5, 5))
        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub

    ''' <summary>
    ''' One handler serves several radio buttons, so it runs twice per switch: once for the button
    ''' being unchecked and once for the one being checked.
    ''' </summary>
    Private Sub rbDisplayUsers_CheckedChanged(sender As Object, e As EventArgs) Handles rbDisplayUsers.CheckedChanged, _
                                                                            rbDisplayGuests.CheckedChanged, _
                                                                            rbDisplayBoth.CheckedChanged
        Try
            If dgvColumns IsNot Nothing Then
                Cursor.Current = Cursors.WaitCursor

                With CType(sender, RadioButton)
                    ' Only the newly checked button reloads the grids and records the display
                    ' type, so the reload is not repeated for the button losing its check.
                    If .Checked Then
                        ' Skips the reload only when switching between Users and Both in either
                        ' direction. Example: currentDisplayType "rbDisplayUsers" and .Name
                        ' "rbDisplayBoth" makes the first clause False, so nothing reloads. Going
                        ' from Users to Guests makes both clauses True, so the grids reload.
                        If (currentDisplayType <> "rbDisplayUsers" OrElse .Name <> "rbDisplayBoth") AndAlso _
                            (currentDisplayType <> "rbDisplayBoth" OrElse .Name <> "rbDisplayUsers") Then

                            LoadColumnsGridForNewView()
                            LoadColumnsGridForEditView()

                            ' Keeps the currently selected column's key so the combo refill can
                            ' try to reselect it; it stays empty when nothing is selected.
                            Dim strColumnSys As String = String.Empty

                            If Me.cobColumns.SelectedIndex >= 0 Then
                                strColumnSys = CType(Me.cobColumns.SelectedItem, BasicData.BDCustomColumns).CustomColumnSys.ToString()
                            End If

                            ' Refills the column combo from the cached customColumnsList and
                            ' dataTypeFormatList. The guest flag narrows the choice to columns
                            ' that apply to guests.
                            Main.globalClass.FillCustomColumnsCombo(Me.cobColumns, _
                                                                        strColumnSys, _
                                                                        False, _
                                                                        Me.rbDisplayGuests.Checked, _
                                                                        Me.customColumnsList, _
                                                                        Me.dataTypeFormatList)

                            'Select default Name column.
                            If Me.cobColumns.Items.Count > 0 AndAlso Me.cobColumns.SelectedIndex < 0 Then
                                ' When the previous selection did not survive the refill, prefers
                                ' the first column mapped to Name, and otherwise falls back to the
                                ' first item.
                                For Each obj As BasicData.BDCustomColumns In Me.cobColumns.Items
                                    If obj.MappedColumn = CustomColumnMappedColumn.Name Then
                                        Me.cobColumns.SelectedItem = obj
                                        Exit For
                                    End If
                                Next

                                If Me.cobColumns.SelectedIndex < 0 Then
                                    Me.cobColumns.SelectedItem = Me.cobColumns.Items(0)
                                End If
                            End If
                        End If

                        ' Recorded only for a checked button, so the next switch compares against
                        ' the display type that is currently active.
                        currentDisplayType = .Name
                    End If

                    ' Runs for both the unchecked and the checked firing. It reads the radio
                    ' buttons' current state, so Location, Status, Groups and Grouping end up
                    ' disabled only while Guests or Resources is selected.
                    If .Name = "rbDisplayGuests" OrElse _
                        .Name = "rbDisplayResources" Then
                        'Dont show Location and Status for Guest Book entries.
                        If Me.rbDisplayGuests.Checked OrElse Me.rbDisplayResources.Checked Then
                            ' Index 0 resets both location combos to their first entry before they
                            ' are disabled, so a hidden filter value is not kept.
                            Me.cobLocation.SelectedIndex = 0
                            Me.cobLocation.Enabled = False
                            Me.cobStatusLocation.SelectedIndex = 0
                            Me.cobStatusLocation.Enabled = False
                            Me.lstStatuses.Enabled = False
                            Me.lstGroups.Enabled = False

                            'Uncheck check-boxes.
                            For Each item As ListViewItem In Me.lstGroups.Items
                                item.Checked = False
                            Next

                            For Each item As ListViewItem In Me.lstStatuses.Items
                                item.Checked = False
                            Next

                            ' Clearing Grouping raises chkGrouping_CheckedChanged, which also
                            ' removes the group-by tab.
                            Me.chkGrouping.Checked = False
                            Me.chkGrouping.Enabled = False
                        Else
                            Me.cobStatusLocation.Enabled = True
                            Me.cobLocation.Enabled = True
                            Me.lstStatuses.Enabled = True
                            Me.lstGroups.Enabled = True
                            Me.chkGrouping.Enabled = True
                        End If
                    End If
                End With

                Cursor.Current = Cursors.Default
            End If

            ' Called whether or not the grid exists yet.
            LoadHTMLBoards()

        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub

    Private Sub cmdShowAll_Click(sender As Object, e As EventArgs) Handles cmdShowAll.Click
        Try
            ShowAllColumns(True)
        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub

    Private Sub cmdHideAll_Click(sender As Object, e As EventArgs) Handles cmdHideAll.Click
        Try
            ShowAllColumns(False)
        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub

    ''' <summary>
    ''' SuspendLayout is paired with ResumeLayout in Finally, so layout resumes even if an exception
    ''' stops the loops partway.
    ''' </summary>
    Public Sub ShowAllColumns(visible As Boolean)
        Me.dgvColumnHeaders.SuspendLayout()
        Me.dgvColumns.SuspendLayout()
        Me.panelUseStatusColor.SuspendLayout()

        Try
            Dim iColSys As Integer = 0

            ' The hide path works directly on menu items, grid columns and checkboxes. The show
            ' path replays the per-item menu click instead.
            If visible = False Then
                For index As Integer = 0 To cmsGridHeader.MenuItems.Count - 1
                    Dim menuItem As MenuItem = cmsGridHeader.MenuItems(index)
                    ' Each menu item's Name holds the column key as an integer. A non-numeric Name
                    ' makes Convert.ToInt32 throw and leaves the loop for Finally.
                    iColSys = Convert.ToInt32(menuItem.Name)

                    If menuItem.Checked <> visible Then
                        menuItem.Checked = Not menuItem.Checked
                    End If

                    ' Visibility is compared before it is set, so columns that are already hidden
                    ' are not touched again.
                    For Each col As DataGridViewColumn In Me.dgvColumns.Columns
                        If col.Visible <> visible Then
                            col.Visible = visible
                        End If
                    Next

                    ' Looks for the status-color checkbox named after the same column key and
                    ' keeps it in listOfInVisibleCheckBoxes before the panel is cleared below. The
                    ' cast assumes every control in the panel is a CheckBox.
                    For k As Integer = 0 To Me.panelUseStatusColor.Controls.Count - 1
                        Dim ctrl As CheckBox = CType(panelUseStatusColor.Controls.Item(k), CheckBox)

                        If ctrl.Name = menuItem.Name Then
                            listOfInVisibleCheckBoxes.Add(ctrl)
                            Exit For
                        End If
                    Next

                    'Add visible columns to list.
                    If iColSys > 0 Then
                        ' Keeps listOfVisibleColumnSys in step with the menu checks. Here every
                        ' item has just been unchecked, so any key above zero is removed from the
                        ' list. Keys of zero or below are never tracked.
                        If menuItem.Checked AndAlso Not listOfVisibleColumnSys.Contains(iColSys) Then
                            listOfVisibleColumnSys.Add(iColSys)
                        ElseIf menuItem.Checked = False AndAlso listOfVisibleColumnSys.Contains(iColSys) Then
                            listOfVisibleColumnSys.Remove(iColSys)
                        End If
                    End If
                Next

                ' After the loop the panel is emptied and the headers are rebuilt from the updated
                ' state.
                Me.panelUseStatusColor.Controls.Clear()
                ReloadColumnHeaders()
            Else
                For index As Integer = 0 To cmsGridHeader.MenuItems.Count - 1
                    If cmsGridHeader.MenuItems(index).Checked <> visible Then
                        ' Raises the same click handler the menu uses for each hidden column, so
                        ' showing all columns follows the same steps as showing them one at a
                        ' time.
                        cmsItem_Click(cmsGridHeader.MenuItems(index), EventArgs.Empty)
                    End If
                Next
            End If
        Finally
            Me.dgvColumnHeaders.ResumeLayout()
            Me.dgvColumns.ResumeLayout()
            Me.panelUseStatusColor.ResumeLayout()

            dgvColumns_MouseMove(Nothing, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Runs on a worker thread: it only fills fields and data sets. The form's controls are filled
    ''' later on the UI thread in RunWorkerCompleted.
    ''' </summary>
    Private Sub bwLoadView_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles bwLoadView.DoWork
        Me.customColumnsList = DABoard.StaticListFromDataSet(Of BasicData.BDCustomColumns)( _
            Main.daBoard.SearchCustomColumns(Nothing, Nothing, Nothing, True, Nothing, Nothing, Nothing, Nothing, _
                                                 Main.g_OrganizationSys, Nothing, Nothing, Nothing, True, _
                                                 Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, _
                                                 Nothing, Nothing, Nothing))

        Me.dataTypeFormatList = DABoard.StaticListFromDataSet(Of BasicData.BDDataTypeFormats)( _
            Main.daBoard.GetDataTypeFormats(Nothing))

        ' Sorts by name before filtering, so the combo fill later sees the columns in name order.
        If customColumnsList IsNot Nothing Then customColumnsList.Sort(New BasicData.BDCustomColumns.NameComparer())

        If Me.customColumnsList IsNot Nothing Then
            ' Iterates from the end so that RemoveAt does not shift items that have not yet been
            ' checked. Columns that IsVisibleInKioskView rejects for the loaded formats are
            ' dropped.
            For i As Integer = Me.customColumnsList.Count - 1 To 0 Step -1
                If Not Me.customColumnsList(i).IsVisibleInKioskView(Me.dataTypeFormatList) Then
                    Me.customColumnsList.RemoveAt(i)
                End If
            Next
        End If

        ' Zero and -1 mean a new view, so no saved view, column, filter or group-by data is
        ' fetched and dsViewFilters stays as it was.
        If Me.ViewId > 0 Then
            dsView = Main.daBoard.Views_GetByViewSys(ViewId)
            dsViewColumns = Main.daBoard.GetViewCustomColumns(Nothing, ViewId, Nothing)
            dsViewFilters = Main.daBoard.GetViewFilters(Nothing, ViewId, Nothing, Nothing)
            dsViewGroupByHeaders = Main.daBoard.GetViewGroupByHeaders(Nothing, ViewId, Nothing, Nothing)
        End If

        LoadHTMLBoards()
    End Sub

    Private Sub bwLoadView_RunWorkerCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bwLoadView.RunWorkerCompleted
        Try
            ' The worker can finish after the form has been closed, so a disposed form is left
            ' untouched.
            If Me.IsDisposed Then Return

            ' If the event arrives on another thread, the handler re-posts itself to the UI thread
            ' with the same sender and arguments and then returns.
            If Me.InvokeRequired Then
                Dim args As Object() = New Object() {sender, e}

                Me.BeginInvoke(
                    New RunWorkerCompletedEventHandler(AddressOf bwLoadView_RunWorkerCompleted), args)

                Return
            End If

            Me.UseWaitCursor = False

            ' A worker error is shown to the user, and both an error and a cancellation stop
            ' before any control is filled.
            If e.Error IsNot Nothing Then
                AdvMessageBox.Show(e.Error)
                Return
            ElseIf e.Cancelled Then
                Return
            End If

            ' Statuses and groups load first so that the new-view or edit-view load that follows
            ' finds the lists populated.
            LoadStatuses()
            LoadGroups()

            ' Both 0 and -1 are treated as a new view. Any other ID loads the saved view.
            If Me.ViewId = 0 OrElse Me.ViewId = -1 Then
                LoadFormForNewView()
            Else
                LoadFormForEditView()
            End If

            dgvColumns_MouseMove(Nothing, Nothing)

            ' The group-by tab is removed when grouping is off. chkGrouping_CheckedChanged adds it
            ' back when grouping is turned on.
            If Me.chkGrouping.Checked = False Then
                Me.tabViewSettings.TabPages.Remove(Me.tabGroupByHeaders)
            End If
        Catch ex As Exception
            AdvMessageBox.Show(ex)
        End Try
    End Sub

    Private Sub chkAutoScroll_CheckedChanged(sender As Object, e As EventArgs) Handles chkAutoScroll.CheckedChanged
        Try
            ' The interval box and its labels are usable only while auto-scroll is on.
            Me.txtAutoScrollInterval.Enabled = Me.chkAutoScroll.Checked
            lblAutoScrollInterval.Enabled = Me.chkAutoScroll.Checked
            lblAutoScrollSec.Enabled = Me.chkAutoScroll.Checked
        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub

    Private Sub txtAutoScrollInterval_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles txtAutoScrollInterval.MouseClick
        Try
            ' Only one on-screen keyboard is created at a time. A click while Main.KeyboardForm is
            ' set does nothing. The keyboard receives the text box and its MaxLength to limit
            ' input.
            If Main.KeyboardForm Is Nothing Then
                Main.KeyboardForm = New frmKeyBoard
                Main.KeyboardForm.ShowKeyboard(sender, Me.txtAutoScrollInterval.MaxLength, _
                                            False, False, _
                                            Keyboard.KeyboardControl.KeyboardTypes.Default, _
                                            GlobalMessages.Backgrounds.None)
            End If
        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub

    Private Sub chkGrouping_CheckedChanged(sender As Object, e As EventArgs) Handles chkGrouping.CheckedChanged
        Try
            Me.txtGroupScrollInterval.Enabled = Me.chkGrouping.Checked
            lblGroupScrollInterval.Enabled = Me.chkGrouping.Checked
            lblGroupScrollSec.Enabled = Me.chkGrouping.Checked
            groupBoxStyle.Enabled = Me.chkGrouping.Checked
            lblGroupBy.Enabled = Me.chkGrouping.Checked
            Me.cobGroupBy.Enabled = Me.chkGrouping.Checked
            Me.chkHideEmptyGroups.Enabled = Me.chkGrouping.Checked

            ' Adds the tab back only when it is missing, so repeated checks do not add it twice,
            ' and then rebuilds the group-by headers.
            If Me.chkGrouping.Checked Then
                If Not Me.tabViewSettings.TabPages.Contains(Me.tabGroupByHeaders) Then
                    Me.tabViewSettings.TabPages.Add(Me.tabGroupByHeaders)
                End If

                ReloadGroupByHeaders()
            Else
                Me.tabViewSettings.TabPages.Remove(Me.tabGroupByHeaders)
            End If
        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub

    Private Sub txtGroupScrollInterval_MouseClick(sender As Object, e As MouseEventArgs) Handles txtGroupScrollInterval.MouseClick
        Try
            ' Uses the same single-keyboard rule as the auto-scroll interval box.
            If Main.KeyboardForm Is Nothing Then
                Main.KeyboardForm = New frmKeyBoard
                Main.KeyboardForm.ShowKeyboard(sender, Me.txtGroupScrollInterval.MaxLength, _
                                            False, False, _
                                            Keyboard.KeyboardControl.KeyboardTypes.Default, _
                                            GlobalMessages.Backgrounds.None)
            End If
        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Rebuilds the list from scratch: it clears the items and columns, then adds a blank 40-pixel
    ''' checkbox column and a Status column.
    ''' </summary>
    Public Sub LoadStatuses()
        Cursor.Current = Cursors.WaitCursor
        Me.lstStatuses.Clear()
        Me.lstStatuses.View = View.Details
        Me.lstStatuses.MultiSelect = False
        Me.lstStatuses.CheckBoxes = True
        Me.lstStatuses.FullRowSelect = True

        Dim colHeader As New ColumnHeader
        colHeader.Text = ""
        colHeader.TextAlign = HorizontalAlignment.Center
        colHeader.Width = 40
        Me.lstStatuses.Columns.Add(colHeader)

        colHeader = New ColumnHeader
        colHeader.Text = "Status"
        colHeader.TextAlign = HorizontalAlignment.Center
        colHeader.Width = Me.lstStatuses.Width - 70 'Make the column width a little smaller to avoid calling the horizontal scroll bar event.
        Me.lstStatuses.Columns.Add(colHeader)

        Try
            ' The status cache is filled only when it is empty, so later reloads reuse the cached
            ' statuses.
            If colAvailableStatuses.Count = 0 Then
                LoadAvailableStatuses(Nothing)
            End If
            Dim status As BDStatus = New BDStatus
            If colAvailableStatuses.Count > 0 Then
                ' The collection is indexed from 1, so the loop runs from 1 to Count.
                For i As Integer = 1 To colAvailableStatuses.Count
                    status = colAvailableStatuses.Item(i)

                    Dim item As New ListViewItem
                    item.Text = Nothing ' Set it to nothing because the 1st column is intentionally made blank.
                    item.SubItems.Add(status.Status)
                    ' The status key is stored in Tag so the checked items can be mapped back to
                    ' status IDs.
                    item.Tag = status.StatusSys

                    ' Check marks are set only when filter data has been loaded. With no filter
                    ' data, such as for a new view, items keep their default unchecked state.
                    If dsViewFilters IsNot Nothing Then
                        Dim rowFilterWhereClause As String = String.Empty

                        ' Builds a DataTable.Select expression that matches the status filter type
                        ' and this status key. Example: StatusSys 7 gives "...AND EntitySys='7'",
                        ' and any matching row checks the item.
                        rowFilterWhereClause = "ViewFilterTypeSys='" & Int32.Parse(ViewFilters.Status) & "' AND " & _
                                               "EntitySys='" & status.StatusSys & "'"

                        Dim drs As DataRow() = dsViewFilters.Tables(0).Select(rowFilterWhereClause)

                        If drs IsNot Nothing AndAlso drs.Length > 0 Then
                            item.Checked = True
                        Else
                            item.Checked = False
                        End If
                    End If

                    Me.lstStatuses.Items.Add(item)
                Next
            End If
        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
        Cursor.Current = Cursors.Default

    End Sub

    ''' <summary>
    ''' Mirrors LoadStatuses for groups and also adds an extra Ungrouped entry.
    ''' </summary>
    Public Sub LoadGroups()
        Cursor.Current = Cursors.WaitCursor
        Me.lstGroups.Clear()
        Me.lstGroups.View = View.Details
        Me.lstGroups.MultiSelect = False
        Me.lstGroups.CheckBoxes = True
        Me.lstGroups.FullRowSelect = True

        Dim colHeader As New ColumnHeader
        colHeader.Text = ""
        colHeader.TextAlign = HorizontalAlignment.Center
        colHeader.Width = 40
        Me.lstGroups.Columns.Add(colHeader)

        colHeader = New ColumnHeader
        colHeader.Text = "Group"
        colHeader.TextAlign = HorizontalAlignment.Center
        colHeader.Width = Me.lstGroups.Width - 70 'Make the column width a little smaller to avoid calling the horizontal scroll bar event.
        Me.lstGroups.Columns.Add(colHeader)

        Try
            ' The group cache is filled only when it is empty, so later reloads reuse the cached
            ' groups.
            If colAvailableGroups.Count = 0 Then
                LoadAvailableGroups(Nothing)
            End If
            Dim group As New Group
            Dim item As ListViewItem = Nothing

            ' The collection is indexed from 1, so the loop runs from 1 to Count.
            For i As Integer = 1 To colAvailableGroups.Count
                group = colAvailableGroups.Item(i)

                item = New ListViewItem
                item.Text = Nothing ' Set it to nothing because the 1st column is intentionally made blank.
                item.SubItems.Add(group.GroupName)
                item.Tag = group.GroupSys

                If dsViewFilters IsNot Nothing Then
                    Dim rowFilterWhereClause As String = String.Empty

                    ' Matches saved filters of the group type for this group's key. A matching row
                    ' checks the item.
                    rowFilterWhereClause = "ViewFilterTypeSys='" & Int32.Parse(ViewFilters.Group) & "' AND " & _
                                           "EntitySys='" & group.GroupSys & "'"

                    Dim drs As DataRow() = dsViewFilters.Tables(0).Select(rowFilterWhereClause)

                    If drs IsNot Nothing And drs.Length > 0 Then
                        item.Checked = True
                    Else
                        item.Checked = False
                    End If
                End If

                Me.lstGroups.Items.Add(item)
            Next

            ' Adds a pseudo-group with key "0" for entries that belong to no group. Its saved
            ' state is looked up with EntitySys=0.
            item = New ListViewItem
            item.Text = Nothing ' Set it to nothing because the 1st column is intentionally made blank.
            item.SubItems.Add("<Ungrouped>")
            item.Tag = "0"

            If dsViewFilters IsNot Nothing Then
                Dim rowFilterWhereClause As String = String.Empty

                rowFilterWhereClause = "ViewFilterTypeSys='" & Int32.Parse(ViewFilters.Group) & "' AND " & _
                                       "EntitySys=0"

                Dim drs As DataRow() = dsViewFilters.Tables(0).Select(rowFilterWhereClause)

                If drs IsNot Nothing And drs.Length > 0 Then
                    item.Checked = True
                Else
                    item.Checked = False
                End If
            End If

            ' Inserted at index 0 so the Ungrouped entry appears above the real groups.
            Me.lstGroups.Items.Insert(0, item) 'Insert at 1st position.
        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
        Cursor.Current = Cursors.Default
    End Sub

End Class
