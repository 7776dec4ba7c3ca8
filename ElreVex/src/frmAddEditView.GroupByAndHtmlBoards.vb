' Backs the parts of the view editor that set group-by header captions and colors and that choose
' an HTML status board. Picking a grouping in cobGroupBy rebuilds a grid with one row per location
' or group. Each row merges pending edits held in listOfGroupByHeaders with saved rows from
' dsViewGroupByHeaders. Cell clicks then open a color picker or an on-screen keyboard to edit
' those rows, and paired 'all' checkboxes and checked lists detach each other's handlers while
' updating. Switching board mode swaps tab pages through HandleControls before LoadHTMLBoards
' fills the board list, whose ItemCheck handler tracks the chosen board in activeBoard.
Imports HelperLibrary.Common
Imports HelperLibrary
Partial Public Class frmAddEditView
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Rebuilds the group-by header grid for the grouping chosen in cobGroupBy, and does nothing
    ''' when no item tag is set. Each row carries the entity key, its default name, a custom caption
    ''' and two color values. Exceptions are logged rather than raised.
    ''' </summary>
    Public Sub ReloadGroupByHeaders()
        Dim dtGroupingBy As DataTable
        Dim drGroupByHeader As DataRow = Nothing
        Dim sCaption As String = String.Empty
        Dim sBackColor As String = String.Empty
        Dim sForeColor As String = String.Empty

        If cobGroupBy.SelectedItemTag IsNot Nothing Then
            Try
                ' The table is rebuilt from scratch on each call. Columns added by name alone are
                ' String columns, so every value is text and an empty string means "use the
                ' default".
                dtGroupingBy = New DataTable()
                dtGroupingBy.Columns.Add("EntitySys")
                dtGroupingBy.Columns.Add("Default")
                dtGroupingBy.Columns.Add("Custom")
                dtGroupingBy.Columns.Add("Back Color")
                dtGroupingBy.Columns.Add("Fore Color")

                ' The combo tag holds the grouping enum value as text, which is parsed and cast.
                ' Both location groupings share the location list, and a grouping matching no Case
                ' leaves the table empty.
                Select Case CType(Integer.Parse(CStr(cobGroupBy.SelectedItemTag)), GroupGridView.GroupingBy)
                    Case GroupGridView.GroupingBy.Location, GroupGridView.GroupingBy.LocationThenGroup
                        ' The location list is loaded lazily, only when nothing has been loaded
                        ' yet.
                        If colAvailableLocations.Count.Equals(0) Then
                            LoadAvailableLocations(Nothing)
                        End If
                        Dim loc As Location = New Location
                        ' The loop runs Count + 1 times. Pass 0 adds a synthetic '<Unlocated>'
                        ' entry with key 0, and passes 1 through Count read the loaded locations
                        ' by index, so 3 locations give 4 rows.
                        For i As Integer = 0 To colAvailableLocations.Count
                            If i.Equals(0) Then
                                loc = New Location
                                loc.LocationName = "<Unlocated>"
                                loc.LocationSys = 0
                            Else
                                loc = CType(colAvailableLocations(i), Location)
                            End If
                            ' These are reset on every pass so the previous entity's caption or
                            ' colors can't leak into this row.
                            drGroupByHeader = Nothing
                            sCaption = String.Empty
                            sBackColor = String.Empty
                            sForeColor = String.Empty

                            ' Edits made earlier in this session take priority: a cached row keyed
                            ' by the entity id supplies the caption and colors directly.
                            If listOfGroupByHeaders.ContainsKey(loc.LocationSys) Then
                                drGroupByHeader = listOfGroupByHeaders(loc.LocationSys)
                            End If
                            If drGroupByHeader Is Nothing Then
                                Dim drs() As DataRow
                                If dsViewGroupByHeaders IsNot Nothing Then
                                    ' Otherwise the saved settings are looked up by view id,
                                    ' selected grouping type and entity key. Only the first match
                                    ' is used, and each column is read only if it exists and isn't
                                    ' null, leaving empty strings otherwise.
                                    drs = dsViewGroupByHeaders.Tables(0).Select("ViewSys='" & Me.ViewId & "'" & " AND ViewGroupByTypeSys = " & Integer.Parse(CStr(cobGroupBy.SelectedItemTag)) & " AND EntitySys='" & loc.LocationSys & "'")
                                    If drs IsNot Nothing And drs.Length > 0 Then
                                        If drs(0).Table.Columns.Contains("CustomDisplayName") Then sCaption = Convert.ToString(drs(0)("CustomDisplayName"))
                                        If drs(0).Table.Columns.Contains("BackColor") Then
                                            If Not IsDBNull(drs(0)("BackColor")) Then sBackColor = CStr(drs(0)("BackColor"))
                                        End If
                                        If drs(0).Table.Columns.Contains("ForeColor") Then
                                            If Not IsDBNull(drs(0)("ForeColor")) Then sForeColor = CStr(drs(0)("ForeColor"))
                                        End If
                                    End If
                                End If
                            Else
                                sCaption = CStr(drGroupByHeader("Custom"))
                                sBackColor = CStr(drGroupByHeader("Back Color"))
                                sForeColor = CStr(drGroupByHeader("Fore Color"))
                            End If
                            ' Values follow the column order built above: key, default name,
                            ' custom caption, back color, fore color.
                            dtGroupingBy.Rows.Add(New Object() {loc.LocationSys, loc.LocationName, sCaption, sBackColor, sForeColor})
                        Next
                    ' Uses the same merge as the location case, over groups, with a synthetic
                    ' '<Ungrouped>' entry at key 0.
                    Case GroupGridView.GroupingBy.Group
                        If colAvailableGroups.Count.Equals(0) Then
                            LoadAvailableGroups(Nothing)
                        End If
                        Dim gr As Group = New Group
                        For i As Integer = 0 To colAvailableGroups.Count
                            If i.Equals(0) Then
                                gr = New Group
                                gr.GroupName = "<Ungrouped>"
                                gr.GroupSys = 0
                            Else
                                gr = CType(colAvailableGroups(i), Group)
                            End If
                            drGroupByHeader = Nothing
                            sCaption = String.Empty
                            sBackColor = String.Empty
                            sForeColor = String.Empty

                            If listOfGroupByHeaders.ContainsKey(gr.GroupSys) Then
                                drGroupByHeader = listOfGroupByHeaders(gr.GroupSys)
                            End If
                            If drGroupByHeader Is Nothing Then
                                Dim drs() As DataRow
                                If dsViewGroupByHeaders IsNot Nothing Then
                                    ' Unlike the location case, this saved-row filter uses the
                                    ' fixed type value 2 rather than the parsed combo tag.
                                    drs = dsViewGroupByHeaders.Tables(0).Select("ViewSys='" & Me.ViewId & "'" & " AND ViewGroupByTypeSys = 2" & " AND EntitySys='" & gr.GroupSys & "'")
                                    If drs IsNot Nothing And drs.Length > 0 Then
                                        If drs(0).Table.Columns.Contains("CustomDisplayName") Then sCaption = Convert.ToString(drs(0)("CustomDisplayName"))
                                        If drs(0).Table.Columns.Contains("BackColor") Then
                                            If Not IsDBNull(drs(0)("BackColor")) Then sBackColor = CStr(drs(0)("BackColor"))
                                        End If
                                        If drs(0).Table.Columns.Contains("ForeColor") Then
                                            If Not IsDBNull(drs(0)("ForeColor")) Then sForeColor = CStr(drs(0)("ForeColor"))
                                        End If
                                    End If
                                End If
                            Else
                                sCaption = CStr(drGroupByHeader("Custom"))
                                sBackColor = CStr(drGroupByHeader("Back Color"))
                                sForeColor = CStr(drGroupByHeader("Fore Color"))
                            End If
                            dtGroupingBy.Rows.Add(New Object() {gr.GroupSys, gr.GroupName, sCaption, sBackColor, sForeColor})
                        Next
                End Select
                ' The new table replaces the grid's previous data source on every call, including
                ' the empty table left by an unmatched grouping.
                dgvGroupByHeaders.DataSource = dtGroupingBy
                AdjustGrid(dgvGroupByHeaders)
            Catch ex As Exception
                Main.Log.WriteLine(ex)
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Every grouping change rebuilds the header grid.
    ''' </summary>
    Private Sub cobGroupBy_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cobGroupBy.SelectedIndexChanged
        Try
            ReloadGroupByHeaders()
        Catch ex As Exception
            Main.Log.WriteLine(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Color cells hold ARGB integers as text and are set read-only, so they change only through
    ''' the picker in dgvGroupByHeaders_CellClick. Each cell is painted solid in its color, with
    ''' text and selection colors equal to the background so the number stays hidden. An empty value
    ''' shows the default group color instead.
    ''' </summary>
    Private Sub dgvGroupByHeaders_CellFormatting(sender As Object, e As System.Windows.Forms.DataGridViewCellFormattingEventArgs)
        Try
            dgvGroupByHeaders.Rows(e.RowIndex).Cells("Back Color").ReadOnly = True
            dgvGroupByHeaders.Rows(e.RowIndex).Cells("Fore Color").ReadOnly = True
            If dgvGroupByHeaders.Rows(e.RowIndex).Cells("Back Color").Value <> "" Then
                ' Convert.ToInt32 parses the stored ARGB value, so "-16777216" becomes 0xFF000000,
                ' opaque black.
                Dim bgColor As Color = Color.FromArgb(Convert.ToInt32(dgvGroupByHeaders.Rows(e.RowIndex).Cells("Back Color").Value))
                dgvGroupByHeaders.Rows(e.RowIndex).Cells("Back Color").Style.BackColor = bgColor
                dgvGroupByHeaders.Rows(e.RowIndex).Cells("Back Color").Style.ForeColor = bgColor
                dgvGroupByHeaders.Rows(e.RowIndex).Cells("Back Color").Style.SelectionBackColor = bgColor
                dgvGroupByHeaders.Rows(e.RowIndex).Cells("Back Color").Style.SelectionForeColor = bgColor
            Else
                dgvGroupByHeaders.Rows(e.RowIndex).Cells("Back Color").Style.BackColor = g_DefaultViewGroupBackColor
                dgvGroupByHeaders.Rows(e.RowIndex).Cells("Back Color").Style.ForeColor = g_DefaultViewGroupBackColor
                dgvGroupByHeaders.Rows(e.RowIndex).Cells("Back Color").Style.SelectionBackColor = g_DefaultViewGroupBackColor
                dgvGroupByHeaders.Rows(e.RowIndex).Cells("Back Color").Style.SelectionForeColor = g_DefaultViewGroupBackColor
            End If
            ' The fore color cell gets the same treatment and falls back to
            ' g_DefaultViewGroupForeColor.
            If dgvGroupByHeaders.Rows(e.RowIndex).Cells("Fore Color").Value <> "" Then
                Dim bgColor As Color = Color.FromArgb(Convert.ToInt32(dgvGroupByHeaders.Rows(e.RowIndex).Cells("Fore Color").Value))
                dgvGroupByHeaders.Rows(e.RowIndex).Cells("Fore Color").Style.BackColor = bgColor
                dgvGroupByHeaders.Rows(e.RowIndex).Cells("Fore Color").Style.ForeColor = bgColor
                dgvGroupByHeaders.Rows(e.RowIndex).Cells("Fore Color").Style.SelectionBackColor = bgColor
                dgvGroupByHeaders.Rows(e.RowIndex).Cells("Fore Color").Style.SelectionForeColor = bgColor
            Else
                dgvGroupByHeaders.Rows(e.RowIndex).Cells("Fore Color").Style.BackColor = g_DefaultViewGroupForeColor
                dgvGroupByHeaders.Rows(e.RowIndex).Cells("Fore Color").Style.ForeColor = g_DefaultViewGroupForeColor
                dgvGroupByHeaders.Rows(e.RowIndex).Cells("Fore Color").Style.SelectionBackColor = g_DefaultViewGroupForeColor
                dgvGroupByHeaders.Rows(e.RowIndex).Cells("Fore Color").Style.SelectionForeColor = g_DefaultViewGroupForeColor
            End If
        Catch ex As Exception
            Main.Log.WriteLine(ex)
        End Try
    End Sub


    ''' <summary>
    ''' Clicking either color column opens a ColorPicker seeded with the cell's current painted
    ''' color. Whatever ReturnColor holds after the dialog closes is painted into the cell and
    ''' stored as its ToArgb integer.
    ''' </summary>
    Private Sub dgvGroupByHeaders_CellClick(sender As Object, e As System.Windows.Forms.DataGridViewCellEventArgs)
        If e.ColumnIndex >= 0 AndAlso (dgvGroupByHeaders.Columns(e.ColumnIndex).Name = "Back Color" OrElse dgvGroupByHeaders.Columns(e.ColumnIndex).Name = "Fore Color") Then
            Try
                Dim frmColorPicker As New ColorPicker()
                frmColorPicker.ReturnColor = dgvGroupByHeaders.Rows(e.RowIndex).Cells(e.ColumnIndex).Style.BackColor
                frmColorPicker.ShowDialog()
                dgvGroupByHeaders.Rows(e.RowIndex).Cells(e.ColumnIndex).Style.BackColor = frmColorPicker.ReturnColor
                dgvGroupByHeaders.Rows(e.RowIndex).Cells(e.ColumnIndex).Style.ForeColor = frmColorPicker.ReturnColor
                ' Storing the integer keeps the value in the form the CellFormatting handler
                ' parses back; opaque white, for example, is stored as -1.
                dgvGroupByHeaders.Rows(e.RowIndex).Cells(e.ColumnIndex).Value = frmColorPicker.ReturnColor.ToArgb
            Catch ex As Exception
                Main.Log.WriteLine(ex)
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Applies the 'all statuses' box to every item. The item handler is detached during the loop
    ''' so that individual item changes don't run lstStatuses_ItemCheck, which would write back to
    ''' this checkbox mid-loop.
    ''' </summary>
    Private Sub chkAllStatuses_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            RemoveHandler lstStatuses.ItemCheck, AddressOf lstStatuses_ItemCheck
            Dim i As Integer
            For i = 0 To lstStatuses.Items.Count - 1
                lstStatuses.Items(i).Checked = chkAllStatuses.Checked
            Next
            AddHandler lstStatuses.ItemCheck, AddressOf lstStatuses_ItemCheck
        Catch ex As Exception
            Main.Log.WriteLine(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Keeps the 'all' box in step with individual items. Its handler is detached so that setting
    ''' it here doesn't re-run the bulk check or uncheck over the whole list.
    ''' </summary>
    Private Sub lstStatuses_ItemCheck(ByVal sender As Object, ByVal e As System.Windows.Forms.ItemCheckEventArgs)
        Try
            RemoveHandler chkAllStatuses.CheckedChanged, AddressOf chkAllStatuses_CheckedChanged
            If e.NewValue = CheckState.Checked Then
                ' ItemCheck fires before the new state is applied, so CheckedItems doesn't yet
                ' include this item. With 5 items and 4 already checked, 4 + 1 = 5, which sets the
                ' 'all' box.
                If (lstStatuses.CheckedItems.Count + 1) = lstStatuses.Items.Count Then
                    chkAllStatuses.Checked = True
                End If
            ElseIf e.NewValue = CheckState.Unchecked Then
                ' Any single uncheck clears the 'all' box but leaves the other items as they are.
                chkAllStatuses.Checked = False
            End If
            AddHandler chkAllStatuses.CheckedChanged, AddressOf chkAllStatuses_CheckedChanged
        Catch ex As Exception
            Main.Log.WriteLine(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Follows the same pattern as chkAllStatuses_CheckedChanged, for the group list.
    ''' </summary>
    Private Sub chkAllGroups_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            RemoveHandler lstGroups.ItemCheck, AddressOf lstGroups_ItemCheck
            Dim i As Integer
            For i = 0 To lstGroups.Items.Count - 1
                lstGroups.Items(i).Checked = chkAllGroups.Checked
            Next
            AddHandler lstGroups.ItemCheck, AddressOf lstGroups_ItemCheck
        Catch ex As Exception
            Main.Log.WriteLine(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Mirrors lstStatuses_ItemCheck for groups, including the +1 for the check that hasn't been
    ''' applied yet.
    ''' </summary>
    Private Sub lstGroups_ItemCheck(ByVal sender As Object, ByVal e As System.Windows.Forms.ItemCheckEventArgs)
        Try
            RemoveHandler chkAllGroups.CheckedChanged, AddressOf chkAllGroups_CheckedChanged
            If e.NewValue = CheckState.Checked Then
                If (lstGroups.CheckedItems.Count + 1) = lstGroups.Items.Count Then
                    chkAllGroups.Checked = True
                End If
            ElseIf e.NewValue = CheckState.Unchecked Then
                chkAllGroups.Checked = False
            End If
            AddHandler chkAllGroups.CheckedChanged, AddressOf chkAllGroups_CheckedChanged
        Catch ex As Exception
            Main.Log.WriteLine(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Edits a 'Custom' cell through the on-screen keyboard, and ignores header cells with index
    ''' -1. KeyboardForm also acts as a guard: while it is set, further clicks open nothing, and it
    ''' is cleared after the dialog closes.
    ''' </summary>
    Private Sub dgv_CellClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs)
        Try
            If e.RowIndex < 0 OrElse e.ColumnIndex < 0 Then Exit Sub
            Dim dgv As DataGridView = DirectCast(sender, DataGridView)
            If dgv.Columns(e.ColumnIndex).Name = "Custom" Then
                Try
                    If KeyboardForm Is Nothing Then
                        KeyboardForm = New frmKeyBoard()
                        KeyboardForm.UseStyle = False
                        KeyboardForm.KeyboardResults = CStr(dgv.Rows(e.RowIndex).Cells(e.ColumnIndex).Value)
                        ' The cell changes only when the keyboard returns OK, so cancelling keeps
                        ' the old text.
                        If KeyboardForm.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
                            dgv.Rows(e.RowIndex).Cells(e.ColumnIndex).Value = KeyboardForm.KeyboardResults
                        End If
                        KeyboardForm = Nothing
                    End If
                Catch ex As Exception
                    Main.Log.WriteLine(ex)
                End Try
            End If
        Catch ex As Exception
            Main.Log.WriteLine(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Rebuilds the HTML board list for the board type picked by the display radios. It checks the
    ''' board the view currently uses and falls back to the first listed board.
    ''' </summary>
    Public Sub LoadHTMLBoards()
        Cursor.Current = Cursors.WaitCursor
        lstHTMLBoards.Clear()
        lstHTMLBoards.View = View.Details
        lstHTMLBoards.CheckBoxes = True
        lstHTMLBoards.FullRowSelect = True

        Dim colHeader As ColumnHeader
        colHeader = New ColumnHeader
        colHeader.Text = "Default"
        colHeader.TextAlign = HorizontalAlignment.Left
        ' The 'Default' check column takes a fifth of the list width, and the name column takes
        ' the rest less 20 pixels. A 500-pixel list gives 100 and 380.
        colHeader.Width = CInt(Int(lstHTMLBoards.Width / 5))
        lstHTMLBoards.Columns.Add(colHeader)

        colHeader = New ColumnHeader
        colHeader.Text = "HTML Board Name"
        colHeader.TextAlign = HorizontalAlignment.Left
        colHeader.Width = CInt(lstHTMLBoards.Width - Int(lstHTMLBoards.Width / 5) - 20)
        lstHTMLBoards.Columns.Add(colHeader)

        Dim itm As ListViewItem
        Dim sBoardName As String
        Dim iHTMLBoardTypeSys As Integer = HTMLStatusBoardTypes.Users
        If Me.rbDisplayResources.Checked Then
            iHTMLBoardTypeSys = HTMLStatusBoardTypes.Resources
        End If
        Try
            ' Boards are fetched only while the HTML tab is in the tab control and enabled;
            ' otherwise dsHTMLBoards keeps whatever it held before. IndexOf returns -1 for a
            ' removed page, so HandleControls has to add the tab first.
            Dim tabHtmlBoardSettingsTabIndex As Integer = Me.tabViewSettings.TabPages.IndexOf(Me.tabHTMLBoards)
            If tabHtmlBoardSettingsTabIndex >= 0 Then
                If Me.tabViewSettings.TabPages(tabHtmlBoardSettingsTabIndex).Enabled Then
                    dsHTMLBoards = daBoard.GetAllHTMLStatusBoards(g_OrganizationSys, iHTMLBoardTypeSys)
                End If
            End If
            ' The active board comes from the first row of the loaded view. With no view loaded it
            ' is -1, which matches no listed board key.
            If Not dsView Is Nothing Then
                If dsView.Tables(0).Columns.Contains("HTMLStatusBoardSys") Then
                    activeBoard = Convert.ToInt32(dsView.Tables(0).Rows(0).Item("HTMLStatusBoardSys"))
                End If
            Else
                activeBoard = -1
            End If
            Dim bExactBoardMatch As Boolean = False
            If Not dsHTMLBoards Is Nothing AndAlso Not dsHTMLBoards.Tables.Count = 0 Then
                For i As Integer = 0 To dsHTMLBoards.Tables(0).Rows.Count - 1
                    ' Only rows of the requested board type are listed. Each item's Tag holds the
                    ' board key that activeBoard is compared against.
                    If dsHTMLBoards.Tables(0).Columns.Contains("HTMLStatusBoardTypeSys") Then
                        If Convert.ToInt32(dsHTMLBoards.Tables(0).Rows(i).Item("HTMLStatusBoardTypeSys")) = iHTMLBoardTypeSys Then
                            itm = New ListViewItem
                            itm.Text = vbNullString
                            sBoardName = dsHTMLBoards.Tables(0).Rows(i).Item("HTMLStatusBoardName").ToString
                            itm.SubItems.Add(sBoardName)
                            lstHTMLBoards.Items.Add(itm)
                            lstHTMLBoards.Items(i).Tag = Convert.ToInt32(dsHTMLBoards.Tables(0).Rows(i).Item("HTMLStatusBoardSys"))
                            If lstHTMLBoards.Items(i).Tag = activeBoard Then
                                lstHTMLBoards.Items(i).Checked = True
                                bExactBoardMatch = True
                            End If
                        End If
                    End If
                Next
            End If
            ' With no exact match, the first listed board is checked as a default. An empty list
            ' instead shows any error stored by the data layer's load, then clears it so the error
            ' is shown only once.
            If lstHTMLBoards.Items.Count >= 1 AndAlso Not bExactBoardMatch Then
                If lstHTMLBoards.Items(0).Tag <> activeBoard Then
                    Try
                        lstHTMLBoards.Items(0).Checked = True
                    Catch ex As Exception
                        Main.Log.WriteLine(ex)
                    End Try
                End If
            ElseIf Not o.DataAccess.exFromLoadSQL Is Nothing Then
                AdvMessageBox.Show(o.DataAccess.exFromLoadSQL, "Error", AdvMessageBoxIcon.Stop)
                o.DataAccess.exFromLoadSQL = Nothing
            End If
        Catch ex As Exception
            Main.Log.WriteLine(ex)
        End Try
        Cursor.Current = Cursors.Default
    End Sub

    ''' <summary>
    ''' Handles both board-mode radios. HandleControls runs first so the HTML tab is already present
    ''' when LoadHTMLBoards looks for it.
    ''' </summary>
    Private Sub rdoStandardBoard_CheckedChanged(sender As Object, e As EventArgs) Handles rdoStandardBoard.CheckedChanged, rdoHTMLBoard.CheckedChanged
        Try
            HandleControls()
            If rdoHTMLBoard.Checked Then
                LoadHTMLBoards()
            End If
        Catch ex As Exception
            Main.Log.WriteLine(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Owner-draws the header by filling a dark blue band and writing the caption in white within
    ''' the header bounds.
    ''' </summary>
    Private Sub lstGroups_DrawColumnHeader(sender As Object, e As DrawListViewColumnHeaderEventArgs) Handles lstGroups.DrawColumnHeader
        Using br As New SolidBrush(Color.FromArgb(8, 65, 120))
            e.Graphics.FillRectangle(br, e.Bounds)
        End Using
        e.Graphics.DrawString(e.Header.Text, e.Font, Brushes.White, e.Bounds)
    End Sub

    ''' <summary>
    ''' Keeps default drawing but gives odd rows (index 1, 3, ...) a light tint and black text
    ''' across the whole row, producing alternating stripes.
    ''' </summary>
    Private Sub lstGroups_DrawItem(sender As Object, e As DrawListViewItemEventArgs) Handles lstGroups.DrawItem
        e.DrawDefault = True
        If e.ItemIndex Mod 2 = 1 Then
            e.Item.BackColor = Color.FromArgb(247, 249, 252)
            e.Item.ForeColor = Color.Black
            e.Item.UseItemStyleForSubItems = True
        End If
    End Sub
    ''' <summary>
    ''' Applies the same row striping as the group list.
    ''' </summary>
    Private Sub lstStatuses_DrawItem(sender As Object, e As DrawListViewItemEventArgs) Handles lstStatuses.DrawItem
        e.DrawDefault = True
        If e.ItemIndex Mod 2 = 1 Then
            e.Item.BackColor = Color.FromArgb(247, 249, 252)
            e.Item.ForeColor = Color.Black
            e.Item.UseItemStyleForSubItems = True
        End If
    End Sub

    ''' <summary>
    ''' Gives the status list the same header look as the group list.
    ''' </summary>
    Private Sub lstStatuses_DrawColumnHeader(sender As Object, e As DrawListViewColumnHeaderEventArgs) Handles lstStatuses.DrawColumnHeader
        Using br As New SolidBrush(Color.FromArgb(8, 65, 120))
            e.Graphics.FillRectangle(br, e.Bounds)
        End Using
        e.Graphics.DrawString(e.Header.Text, e.Font, Brushes.White, e.Bounds)
    End Sub

    ''' <summary>
    ''' Gives the board list the same header look as the group and status lists.
    ''' </summary>
    Private Sub lstHTMLBoards_DrawColumnHeader(sender As Object, e As DrawListViewColumnHeaderEventArgs)
        Using br As New SolidBrush(Color.FromArgb(8, 65, 120))
            e.Graphics.FillRectangle(br, e.Bounds)
        End Using
        e.Graphics.DrawString(e.Header.Text, e.Font, Brushes.White, e.Bounds)
    End Sub
    ''' <summary>
    ''' Applies the same row striping as the other two lists.
    ''' </summary>
    Private Sub lstHTMLBoards_DrawItem(sender As Object, e As DrawListViewItemEventArgs)
        e.DrawDefault = True
        If e.ItemIndex Mod 2 = 1 Then
            e.Item.BackColor = Color.FromArgb(247, 249, 252)
            e.Item.ForeColor = Color.Black
            e.Item.UseItemStyleForSubItems = True
        End If
    End Sub

    ''' <summary>
    ''' Shows the tab pages that fit the chosen board mode. Standard mode adds the standard, columns
    ''' and column-header pages, plus group-by headers when grouping is on, and drops the HTML page;
    ''' HTML mode does the reverse. Pages are appended only when absent, so tab order depends on
    ''' which pages were missing.
    ''' </summary>
    Public Sub HandleControls()
        If rdoStandardBoard.Checked Then
            If Not Me.tabViewSettings.TabPages.Contains(tabStandard) Then
                Me.tabViewSettings.TabPages.Add(tabStandard)
            End If
            If Not Me.tabViewSettings.TabPages.Contains(tabColumns) Then
                Me.tabViewSettings.TabPages.Add(tabColumns)
            End If
            If Not Me.tabViewSettings.TabPages.Contains(tabColumnHeaders) Then
                Me.tabViewSettings.TabPages.Add(tabColumnHeaders)
            End If
            If chkGrouping.Checked Then
                If Not Me.tabViewSettings.TabPages.Contains(tabGroupByHeaders) Then
                    Me.tabViewSettings.TabPages.Add(tabGroupByHeaders)
                End If
            End If
            Me.tabViewSettings.TabPages.Remove(tabHTMLBoards)
        Else
            Me.tabViewSettings.TabPages.Remove(tabColumnHeaders)
            Me.tabViewSettings.TabPages.Remove(tabColumns)
            Me.tabViewSettings.TabPages.Remove(tabStandard)
            If Me.tabViewSettings.TabPages.Contains(tabGroupByHeaders) Then
                Me.tabViewSettings.TabPages.Remove(tabGroupByHeaders)
            End If
            If Not Me.tabViewSettings.TabPages.Contains(tabHTMLBoards) Then
                Me.tabViewSettings.TabPages.Add(tabHTMLBoards)
            End If
        End If
        ' The resources display option applies only to HTML boards. When it becomes disabled while
        ' selected, the users option is selected so no disabled choice stays active.
        rbDisplayResources.Enabled = rdoHTMLBoard.Checked
        If Not rbDisplayResources.Enabled Then
            If rbDisplayResources.Checked Then
                rbDisplayUsers.Checked = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' Tracks the chosen HTML board in activeBoard. ItemCheck fires before the change is applied,
    ''' so every Checked state read here is the old one.
    ''' </summary>
    Private Sub lstHTMLBoards_ItemCheck(ByVal sender As Object, ByVal e As System.Windows.Forms.ItemCheckEventArgs)
        Try
            Dim i As Integer
            For i = 0 To lstHTMLBoards.Items.Count - 1
                If lstHTMLBoards.Items(i) IsNot Nothing Then
                    ' When another item is found checked, the item at e.Index becomes the active
                    ' board and that other item is unchecked. The loop stops after the first such
                    ' item.
                    If Not i = e.Index Then
                        If lstHTMLBoards.Items(i).Checked Then
                            activeBoard = CInt(lstHTMLBoards.Items(e.Index).Tag)

                            Try
                                lstHTMLBoards.Items(i).Checked = False
                                Exit For
                            Catch ex As Exception
                                Main.Log.WriteLine(ex)
                                Exit For
                            End Try
                        End If
                    Else
                        ' Unchecking the item that is already checked is undone by setting
                        ' NewValue back to Checked, but only when it is the active board or no
                        ' board is active yet (key 0 or less).
                        If lstHTMLBoards.Items(i).Checked Then
                            If e.NewValue = CheckState.Unchecked Then
                                If activeBoard = lstHTMLBoards.Items(i).Tag OrElse activeBoard <= 0 Then
                                    activeBoard = CInt(lstHTMLBoards.Items(i).Tag)
                                    e.NewValue = CheckState.Checked
                                End If
                            End If
                        End If
                    End If
                End If
            Next
        Catch ex As Exception
            Main.Log.WriteLine(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Opens the board designer for the board type that matches the display radios.
    ''' </summary>
    Private Sub btnHTMLDesigner_Click(sender As Object, e As EventArgs)
        Try
            Dim iHTMLBoardType As HTMLStatusBoardTypes = HTMLStatusBoardTypes.Users
            If rbDisplayResources.Checked Then
                iHTMLBoardType = HTMLStatusBoardTypes.Resources
            End If
            o.LoadForm.HTMLBoardDesigner(iHTMLBoardType)
        Catch ex As Exception
            Main.Log.WriteLine(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Opens a BoardResources folder under the user's local application data, nested under the
    ''' application's company and product names. The folder is created first so that Process.Start
    ''' has an existing folder to open.
    ''' </summary>
    Private Sub btnHTMLResources_Click(sender As Object, e As EventArgs)

        Dim sFolderPath As String = System.IO.Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData), Application.CompanyName, Application.ProductName, "BoardResources")
        If Not IO.Directory.Exists(sFolderPath) Then
            IO.Directory.CreateDirectory(sFolderPath)
        End If

        System.Diagnostics.Process.Start(sFolderPath)

    End Sub

End Class
