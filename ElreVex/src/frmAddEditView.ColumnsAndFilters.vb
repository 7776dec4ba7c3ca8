' Edits a board view's columns and filters: a background worker fetches custom columns, data type
' formats and, for an existing view, its stored columns, filters and group-by headers, and its
' completion handler then fills the status and group filter lists and the rest of the form. The
' display-type radio buttons reload the column grid and the column combo, and they lock the
' location, status, group and grouping controls for guests or resources. The show-all and hide-all
' buttons keep the header context menu, the grid column visibility and the list of visible column
' ids in step. Many handlers end by calling dgvColumns_MouseMove with Nothing arguments. Most
' handlers log exceptions, but the load completion shows them in a message box.
Imports HelperLibrary
Imports DAEIOBoard
Imports DAEIOBoard.BasicData


Partial Public Class frmAddEditView
    Inherits System.Windows.Forms.Form



    ''' <summary>
    ''' Has no Handles clause. When it runs, it re-invokes dgvColumns_MouseMove with no sender or
    ''' event data, and skips that while dgvColumns is still Nothing.
    ''' </summary>
    Private Sub txtRepeatColumnSet_TextChanged(sender As Object, e As EventArgs)
        Try
            If Not dgvColumns Is Nothing Then
                dgvColumns_MouseMove(Nothing, Nothing)
            End If
        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub

    Private Sub cmdShowContextMenu_Click(sender As Object, e As EventArgs) Handles cmdShowContextMenu.Click
        Try
            ' The offset (5, 5) places the header menu just inside the button's top-left corner.
            cmsGridHeader.Show(cmdShowContextMenu, New Point(5, 5))
        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub


    ''' <summary>
    ''' One handler serves three buttons, and it fires twice per switch: once for the button being
    ''' unchecked and once for the one being checked. Only the checked call reloads anything.
    ''' </summary>
    Private Sub rbDisplayUsers_CheckedChanged(sender As Object, e As EventArgs) Handles rbDisplayUsers.CheckedChanged, rbDisplayGuests.CheckedChanged, rbDisplayBoth.CheckedChanged
        Try
            If Not dgvColumns Is Nothing Then
                Cursor.Current = Cursors.WaitCursor
                Dim rb As RadioButton = CType(sender, RadioButton)
                If rb.Checked Then
                    ' These two tests skip the reload when switching between Users and Both in
                    ' either direction. For example, current "rbDisplayUsers" with new
                    ' "rbDisplayBoth" fails the first test, so there is no reload. Current
                    ' "rbDisplayGuests" with new "rbDisplayUsers" passes both tests and reloads.
                    If currentDisplayType <> "rbDisplayUsers" OrElse rb.Name <> "rbDisplayBoth" Then
                        If currentDisplayType <> "rbDisplayBoth" OrElse rb.Name <> "rbDisplayUsers" Then
                            LoadColumnsGridForNewView()
                            LoadColumnsGridForEditView()
                            ' Keeps the currently chosen column's sys id so FillCustomColumnsCombo
                            ' can reselect it. It stays empty when nothing was selected.
                            Dim existingMappedColumn As String = String.Empty
                            If cobColumns.SelectedIndex >= 0 Then
                                existingMappedColumn = CType(cobColumns.SelectedItem, BDCustomColumns).CustomColumnSys.ToString
                            End If
                            globalClass.FillCustomColumnsCombo(cobColumns, existingMappedColumn, False, rbDisplayGuests.Checked, customColumnsList, dataTypeFormatList)
                            ' If the refill left no selection, the first LastName-mapped column is
                            ' chosen, and failing that the first item.
                            If cobColumns.Items.Count > 0 AndAlso cobColumns.SelectedIndex < 0 Then
                                For Each item As BDCustomColumns In cobColumns.Items
                                    If item.MappedColumn = CustomColumnMappedColumn.LastName Then
                                        cobColumns.SelectedItem = item
                                        Exit For
                                    End If
                                Next
                                If cobColumns.SelectedIndex < 0 Then
                                    cobColumns.SelectedItem = cobColumns.Items(0)
                                End If
                            End If
                        End If
                    End If
                    ' Recorded even when the reload was skipped, so the next Users/Both comparison
                    ' uses the latest button.
                    currentDisplayType = rb.Name
                End If
                ' Runs for the guests or resources event on both check and uncheck, so it re-reads
                ' the current Checked state. Leaving guests for users or both takes the Else
                ' branch and re-enables the filters.
                If rb.Name = "rbDisplayGuests" OrElse rb.Name = "rbDisplayResources" Then
                    If rbDisplayGuests.Checked OrElse rbDisplayResources.Checked Then
                        ' Guests and resources get no location, status, group or grouping filter.
                        ' Their selections are reset and cleared, not just disabled, so the saved
                        ' view carries none of them.
                        cobLocation.SelectedIndex = 0
                        cobLocation.Enabled = False
                        cobStatusLocation.SelectedIndex = 0
                        cobStatusLocation.Enabled = False
                        lstStatuses.Enabled = False
                        lstGroups.Enabled = False

                        For Each item As ListViewItem In lstGroups.Items
                            item.Checked = False
                        Next

                        For Each item As ListViewItem In lstStatuses.Items
                            item.Checked = False
                        Next
                        chkGrouping.Checked = False
                        chkGrouping.Enabled = False
                    Else
                        cobStatusLocation.Enabled = True
                        cobLocation.Enabled = True
                        lstStatuses.Enabled = True
                        lstGroups.Enabled = True
                        chkGrouping.Enabled = True
                    End If
                End If
                Cursor.Current = Cursors.Default
            End If
            ' Runs whether or not dgvColumns exists, and on both the uncheck and check events of a
            ' switch.
            LoadHTMLBoards() 'Load html boards based on display both selection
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
    ''' When hiding, each menu item's Name is parsed as a column sys id, the item is unchecked, its
    ''' matching colour checkbox is moved to listOfInVisibleCheckBoxes, and its id is dropped from
    ''' listOfVisibleColumnSys. After the loop the panel is cleared and the headers are rebuilt.
    ''' When showing, each unchecked item is sent through cmsItem_Click so it follows the same path
    ''' as a user click.
    ''' </summary>
    Sub ShowAllColumns(visible As Boolean)

        ' Layout is suspended for the bulk change and resumed in the Finally block, so it resumes
        ' even when an exception reaches the caller.
        Me.dgvColumnHeaders.SuspendLayout()
        Me.dgvColumns.SuspendLayout()
        Me.panelUseStatusColor.SuspendLayout()

        Try
            Dim columnSys As Integer = 0
            If Not visible Then
                For i As Integer = 0 To Me.cmsGridHeader.MenuItems.Count - 1
                    Dim mnu As MenuItem = Me.cmsGridHeader.MenuItems(i)
                    ' Convert.ToInt32 requires every menu item Name to be numeric. Any other name
                    ' throws to the calling button handler, which logs it.
                    columnSys = Convert.ToInt32(mnu.Name)
                    If mnu.Checked <> visible Then
                        mnu.Checked = Not mnu.Checked
                    End If
                    ' Hides every grid column, not just this item's column. It repeats for each
                    ' menu item, and the repeats change nothing.
                    For Each col As DataGridViewColumn In Me.dgvColumns.Columns
                        If col.Visible <> visible Then
                            col.Visible = visible
                        End If
                    Next
                    For index As Integer = 0 To Me.panelUseStatusColor.Controls.Count - 1
                        ' Assumes every control in the panel is a CheckBox. Any other control
                        ' raises InvalidCastException.
                        Dim panelCheckBox As CheckBox = CType(Me.panelUseStatusColor.Controls(index), CheckBox)
                        If panelCheckBox.Name = mnu.Name Then
                            Me.listOfInVisibleCheckBoxes.Add(panelCheckBox)

                            Exit For
                        End If
                    Next
                    ' Ids of zero or less are never tracked. Since mnu.Checked is now False, only
                    ' the removal branch can run here.
                    If columnSys > 0 Then
                        If mnu.Checked AndAlso Not Me.listOfVisibleColumnSys.Contains(columnSys) Then
                            Me.listOfVisibleColumnSys.Add(columnSys)
                        ElseIf Not mnu.Checked AndAlso Me.listOfVisibleColumnSys.Contains(columnSys) Then
                            Me.listOfVisibleColumnSys.Remove(columnSys)
                        End If
                    End If
                Next
                Me.panelUseStatusColor.Controls.Clear()
                ReloadColumnHeaders()
            Else
                For i As Integer = 0 To Me.cmsGridHeader.MenuItems.Count - 1
                    If Me.cmsGridHeader.MenuItems(i).Checked <> visible Then
                        Me.cmsItem_Click(Me.cmsGridHeader.MenuItems(i), EventArgs.Empty)
                    End If
                Next
            End If
        Finally
            Me.dgvColumnHeaders.ResumeLayout()
            Me.dgvColumns.ResumeLayout()
            Me.panelUseStatusColor.ResumeLayout()
            ' Called after layout resumes so it works on the final column state.
            Me.dgvColumns_MouseMove(Nothing, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Runs on a worker thread and only assigns form fields. An exception here arrives as e.Error
    ''' in RunWorkerCompleted.
    ''' </summary>
    Private Sub bwLoadView_DoWork(sender As Object, e As ComponentModel.DoWorkEventArgs) Handles bwLoadView.DoWork

        customColumnsList = DABoard.StaticListFromDataSet(Of BDCustomColumns)(Main.daBoard.SearchCustomColumns(, , , True, , , , , Main.g_OrganizationSys, , , , True))
        dataTypeFormatList = DABoard.StaticListFromDataSet(Of BDDataTypeFormats)(Main.daBoard.GetDataTypeFormats(Nothing))
        ' Sorting by name happens before filtering. The loop then walks backwards so RemoveAt
        ' never shifts an index still to be visited. With a count of 3, removing index 2 leaves
        ' indexes 1 and 0 unchanged.
        If customColumnsList IsNot Nothing Then customColumnsList.Sort(New BasicData.BDCustomColumns.NameComparer)
        If Not customColumnsList Is Nothing Then
            For i As Integer = customColumnsList.Count - 1 To 0 Step -1
                Dim customColumn As BDCustomColumns = customColumnsList(i)
                If Not customColumn.IsVisibleInKioskView(dataTypeFormatList) Then
                    customColumnsList.RemoveAt(i)
                End If
            Next
        End If
        ' Only an existing view (positive id) fetches its stored data. Otherwise the datasets are
        ' not assigned here.
        If ViewId > 0 Then
            dsView = Main.daBoard.Views_GetByViewSys(ViewId)
            dsViewColumns = Main.daBoard.GetViewCustomColumns(, ViewId)
            dsViewFilters = Main.daBoard.GetViewFilters(, ViewId)
            dsViewGroupByHeaders = Main.daBoard.GetViewGroupByHeaders(, ViewId)
        End If
        LoadHTMLBoards() 'used to fetch the html boards
    End Sub

    ''' <summary>
    ''' Returns when the form is already disposed, and re-posts itself to the UI thread when called
    ''' from another thread.
    ''' </summary>
    Private Sub bwLoadView_RunWorkerCompleted(sender As Object, e As ComponentModel.RunWorkerCompletedEventArgs) Handles bwLoadView.RunWorkerCompleted
        Try
            If IsDisposed Then Return
            If InvokeRequired Then
                BeginInvoke(New ComponentModel.RunWorkerCompletedEventHandler(AddressOf bwLoadView_RunWorkerCompleted), sender, e)
                Return
            End If

            UseWaitCursor = False

            ' On error or cancel it returns before viewLoader.Hide, so the loader stays visible.
            If e.Error IsNot Nothing Then
                AdvMessageBox.Show(e.Error)
                Return
            End If

            If e.Cancelled Then
                Return
            End If

            ' Statuses and groups load first because they read dsViewFilters. Ids 0 and -1 both
            ' mean a new view.
            LoadStatuses()
            LoadGroups()
            If ViewId = 0 OrElse ViewId = -1 Then
                LoadFormForNewView()
            Else
                LoadFormForEditView()
            End If
            dgvColumns_MouseMove(Nothing, Nothing)
            ' The group-by tab only appears when grouping is on; chkGrouping_CheckedChanged adds
            ' it back later.
            If Not chkGrouping.Checked Then
                tabViewSettings.TabPages.Remove(tabGroupByHeaders)
            End If

            viewLoader.Hide()

        Catch ex As Exception
            AdvMessageBox.Show(ex)
        End Try
    End Sub

    Private Sub chkAutoScroll_CheckedChanged(sender As Object, e As EventArgs) Handles chkAutoScroll.CheckedChanged
        Try
            ' The interval input and its labels follow the checkbox state.
            Me.txtAutoScrollInterval.Enabled = Me.chkAutoScroll.Checked
            Me.lblAutoScrollInterval.Enabled = Me.chkAutoScroll.Checked
            Me.lblAutoScrollSec.Enabled = Me.chkAutoScroll.Checked
        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub

    Private Sub txtAutoScrollInterval_MouseClick(sender As Object, e As MouseEventArgs) Handles txtAutoScrollInterval.MouseClick
        Try
            ' Opens the on-screen keyboard for the clicked box, limited to its MaxLength. A click
            ' while KeyboardForm is already set does nothing.
            If KeyboardForm Is Nothing Then
                KeyboardForm = New frmKeyBoard
                KeyboardForm.ShowKeyboard(CType(sender, TextBox),
                                     txtAutoScrollInterval.MaxLength, False, False, Nothing, GlobalMessages.Backgrounds.None)
            End If

        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub

    Private Sub chkGrouping_CheckedChanged(sender As Object, e As EventArgs) Handles chkGrouping.CheckedChanged
        Try
            Me.txtGroupScrollInterval.Enabled = Me.chkGrouping.Checked
            Me.lblGroupScrollInterval.Enabled = Me.chkGrouping.Checked
            Me.lblGroupScrollSec.Enabled = Me.chkGrouping.Checked
            Me.groupBoxStyle.Enabled = Me.chkGrouping.Checked
            Me.lblGroupBy.Enabled = Me.chkGrouping.Checked
            Me.cobGroupBy.Enabled = Me.chkGrouping.Checked
            Me.chkHideEmptyGroups.Enabled = Me.chkGrouping.Checked
            ' Contains prevents adding the tab twice. The headers are reloaded every time grouping
            ' is switched on.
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
            ' Same keyboard rule as the auto-scroll interval: no new keyboard while KeyboardForm
            ' is set.
            If KeyboardForm Is Nothing Then
                KeyboardForm = New frmKeyBoard
                KeyboardForm.ShowKeyboard(CType(sender, TextBox), Me.txtGroupScrollInterval.MaxLength, False, False, Nothing, GlobalMessages.Backgrounds.None)
            End If

        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Rebuilds the status list with a blank 40-pixel checkbox column and a Status column. The
    ''' shared status collection is filled lazily if empty and is read 1-based. Each item is tagged
    ''' with its StatusSys.
    ''' </summary>
    Public Sub LoadStatuses()

        Cursor.Current = Cursors.WaitCursor

        lstStatuses.Clear()
        lstStatuses.View = View.Details
        lstStatuses.MultiSelect = False
        lstStatuses.CheckBoxes = True
        lstStatuses.FullRowSelect = True

        Dim header = New ColumnHeader
        header.Text = ""
        header.TextAlign = HorizontalAlignment.Center
        header.Width = 40
        lstStatuses.Columns.Add(header)

        header = New ColumnHeader
        header.Text = "Status"
        header.TextAlign = HorizontalAlignment.Left
        ' Leaves 70 pixels of margin, so a list 300 pixels wide gets a 230-pixel Status column.
        header.Width = lstStatuses.Width - 70
        lstStatuses.Columns.Add(header)

        Try
            If Main.colAvailableStatuses.Count = 0 Then
                Main.LoadAvailableStatuses(Nothing)
            End If

            Dim status As New BDStatus
            Dim item As ListViewItem
            If Main.colAvailableStatuses.Count > 0 Then
                For i As Integer = 1 To Main.colAvailableStatuses.Count
                    status = CType(Main.colAvailableStatuses(i), BDStatus)
                    item = New ListViewItem
                    item.Text = Nothing
                    item.SubItems.Add(status.Status)
                    item.Tag = status.StatusSys
                    'Set checked if record exist on database
                    If Not dsViewFilters Is Nothing Then
                        Dim selectedRows() As DataRow
                        ' Matches stored filter rows of the status type for this status id. Both
                        ' values are quoted in the Select expression.
                        selectedRows = dsViewFilters.Tables(0).Select("ViewFilterTypeSys='" & Integer.Parse(ViewFilterTypes.Status) & "' AND EntitySys='" & status.StatusSys & "'")
                        item.Checked = (selectedRows IsNot Nothing) AndAlso selectedRows.Length > 0
                    End If

                    lstStatuses.Items.Add(item)
                Next
            End If

        Catch ex As Exception
            Log.WriteLine(ex)
        End Try

        ' Sits outside the Try so the cursor resets after a logged failure.
        Cursor.Current = Cursors.Default
    End Sub

    ''' <summary>
    ''' Same pattern as LoadStatuses for groups, plus a leading entry for ungrouped items.
    ''' </summary>
    Public Sub LoadGroups()

        Cursor.Current = Cursors.WaitCursor

        lstGroups.Clear()
        lstGroups.View = View.Details
        lstGroups.MultiSelect = False
        lstGroups.CheckBoxes = True
        lstGroups.FullRowSelect = True

        Dim header = New ColumnHeader
        header.Text = ""
        header.TextAlign = HorizontalAlignment.Center
        header.Width = 40
        lstGroups.Columns.Add(header)

        header = New ColumnHeader
        header.Text = "Group"
        header.TextAlign = HorizontalAlignment.Left
        header.Width = lstGroups.Width - 70
        lstGroups.Columns.Add(header)

        Try
            If Main.colAvailableGroups.Count = 0 Then
                Main.LoadAvailableGroups(Nothing)
            End If

            Dim grp As New Group
            Dim item As ListViewItem = Nothing


            ' The shared group collection is read 1-based, like the status collection.
            For i As Integer = 1 To Main.colAvailableGroups.Count
                grp = CType(Main.colAvailableGroups(i), Group)
                item = New ListViewItem
                item.Text = Nothing
                item.SubItems.Add(grp.GroupName)
                item.Tag = grp.GroupSys
                'Set checked if record exist on database
                If Not dsViewFilters Is Nothing Then
                    Dim selectedRows() As DataRow
                    selectedRows = dsViewFilters.Tables(0).Select("ViewFilterTypeSys='" & Integer.Parse(ViewFilterTypes.Group) & "' AND EntitySys='" & grp.GroupSys & "'")
                    item.Checked = (selectedRows IsNot Nothing) And (selectedRows.Length > 0)
                End If

                lstGroups.Items.Add(item)
            Next

            'Load ungrouped at the first index position
            item = New ListViewItem
            item.Text = Nothing
            item.SubItems.Add("<Ungrouped>")
            ' This tag is the string "0", while real groups are tagged with GroupSys. Any code
            ' reading Tag must accept both.
            item.Tag = "0"

            If Not dsViewFilters Is Nothing Then
                Dim selectedRows() As DataRow
                ' A stored group filter whose EntitySys is 0 marks the ungrouped entry as checked.
                selectedRows = dsViewFilters.Tables(0).Select("ViewFilterTypeSys='" & Integer.Parse(ViewFilterTypes.Group) & "' AND EntitySys=0")
                item.Checked = (selectedRows IsNot Nothing) And (selectedRows.Length > 0)
            End If

            ' Inserted after the loop, so it sits at index 0, above every real group.
            lstGroups.Items.Insert(0, item)

        Catch ex As Exception
            Log.WriteLine(ex)
        End Try

        Cursor.Current = Cursors.Default
    End Sub

End Class
