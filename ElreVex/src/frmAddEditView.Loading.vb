Imports HelperLibrary
Imports DAEIOBoard.BasicData

''' <summary>
''' The load of the view editor: Load starts bwLoadView, whose completion fills the form for a new
''' view or from the stored one (dsView, dsViewColumns), and the columns grid dgvColumns with one
''' column per custom column (Name = CustomColumnSys), as cmdSave_Click reads them back.
''' </summary>
Partial Public Class frmAddEditView

    ''' <summary>
    ''' Handlers are attached here with AddHandler rather than Handles clauses. The location combos
    ''' are filled before bwLoadView starts, because SelectLocation can only pick among items that
    ''' are already in a combo.
    ''' </summary>
    Private Sub frmAddEditView_Load(sender As Object, e As EventArgs) Handles Me.Load
        Try
            viewLoader.BringToFront()
            UseWaitCursor = True
            AddHandler lstHTMLBoards.ItemCheck, AddressOf lstHTMLBoards_ItemCheck
            AddHandler btnHTMLDesigner.Click, AddressOf btnHTMLDesigner_Click
            AddHandler btnHTMLResources.Click, AddressOf btnHTMLResources_Click
            AddHandler txtRepeatColumnSet.TextChanged, AddressOf txtRepeatColumnSet_TextChanged
            AddHandler txtRepeatColumnSet.MouseClick, AddressOf txtRepeatColumnSet_MouseClick
            AddHandler txtInterval.MouseClick, AddressOf txtInterval_MouseClick
            AddHandler dgvColumns.MouseUp, AddressOf dgvColumns_MouseUp
            AddHandler dgvColumns.MouseMove, AddressOf dgvColumns_MouseMove
            ' Dragging or resizing a column moves the grid cells, so the status-color check boxes
            ' are lined up again. The name "-1" only realigns them and adds or removes none.
            AddHandler dgvColumns.ColumnDisplayIndexChanged, Sub() RearrangeCheckBoxes("-1", False)
            AddHandler dgvColumns.ColumnWidthChanged, Sub() RearrangeCheckBoxes("-1", False)
            AddHandler dgvColumnHeaders.CellClick, AddressOf dgv_CellClick
            AddHandler dgvGroupByHeaders.CellClick, AddressOf dgvGroupByHeaders_CellClick
            AddHandler dgvGroupByHeaders.CellFormatting, AddressOf dgvGroupByHeaders_CellFormatting
            globalClass.FillLocationCombo(cobLocation, "", True)
            globalClass.FillLocationCombo(cobStatusLocation, "", True)
            ' RunWorkerAsync throws if the worker is already busy; that exception is logged by the
            ' Catch below.
            bwLoadView.RunWorkerAsync()
        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub

    ''' <summary>
    ''' This runs on every activation, not only the first, so the button texts and the screen size,
    ''' e.g. "1920 x 1080", are refreshed each time.
    ''' </summary>
    Private Sub frmAddEditView_Activated(sender As Object, e As EventArgs) Handles Me.Activated
        Try
            cmdSave.Text = GlobalMessages.GetText(GlobalMessages.ButtonMessages.Save)
            cmdCancel.Text = GlobalMessages.GetText(GlobalMessages.ButtonMessages.Cancel)
            lblResolution.Text = String.Format("{0} x {1}", Screen.PrimaryScreen.Bounds.Width, Screen.PrimaryScreen.Bounds.Height)
        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Closes the editor and goes back to the admin screen's views tab, reloaded.
    ''' </summary>
    Private Sub cmdCancel_Click(sender As Object, e As EventArgs) Handles cmdCancel.Click
        Try
            ' CancelAsync only sets a request; the worker stops only if its own work checks
            ' CancellationPending.
            If bwLoadView.IsBusy Then bwLoadView.CancelAsync()
            ' The existing admin form is reused unless it was never made or has been disposed.
            If AdminForm Is Nothing OrElse AdminForm.IsDisposed Then AdminForm = New frmAdmin()
            AdminForm.Show()
            AdminForm.LoadViewsTabForServerChange()
            AdminForm.SelectTabPage(frmAdmin.AdminTabPages.Views)
            Me.Close()
            ' The shared reference is cleared after Close so it no longer points at the closed
            ' editor.
            AddEditView = Nothing
        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub

    ''' <summary>
    ''' The dialog opens on the current header color; cancelling it leaves the panel unchanged.
    ''' </summary>
    Private Sub panelColor_Click(sender As Object, e As EventArgs) Handles panelColor.Click
        Using dlg As New ColorDialog
            dlg.Color = panelColor.BackColor
            If dlg.ShowDialog(Me) = DialogResult.OK Then panelColor.BackColor = dlg.Color
        End Using
    End Sub

    ''' <summary>
    ''' Reads only the first row of the first table. It returns Nothing for a missing dataset,
    ''' table, row or column, and for DBNull, so callers can write If(ViewValue(x), default): a
    ''' DBNull FontSize gives Nothing, so 14 is used.
    ''' </summary>
    Private Function ViewValue(ByVal column As String) As Object
        If dsView Is Nothing OrElse dsView.Tables.Count = 0 OrElse dsView.Tables(0).Rows.Count = 0 Then Return Nothing
        If Not dsView.Tables(0).Columns.Contains(column) OrElse IsDBNull(dsView.Tables(0).Rows(0)(column)) Then Return Nothing
        Return dsView.Tables(0).Rows(0)(column)
    End Function

    Private Sub LoadFormForNewView()
        txtViewName.Text = ""
        txtFontSize.Text = "14"
        txtRepeatColumnSet.Text = "1"
        txtInterval.Text = "1"
        ' Interval is set along with txtInterval so that the field and the text agree.
        Interval = 1
        panelColor.BackColor = Color.White
        If cobLocation.Items.Count > 0 Then cobLocation.SelectedIndex = 0
        If cobStatusLocation.Items.Count > 0 Then cobStatusLocation.SelectedIndex = 0
        rdoStandardBoard.Checked = True
        rbDisplayUsers.Checked = True
        LoadColumnsGridForNewView()
        globalClass.FillCustomColumnsCombo(cobColumns, "", False, rbDisplayGuests.Checked, customColumnsList, dataTypeFormatList)
        ' If the fill left nothing selected, the first custom column becomes the choice.
        If cobColumns.Items.Count > 0 AndAlso cobColumns.SelectedIndex < 0 Then cobColumns.SelectedIndex = 0
        HandleControls()
    End Sub

    Private Sub LoadFormForEditView()
        txtViewName.Text = Convert.ToString(ViewValue("ViewName"))
        txtFontSize.Text = Convert.ToString(If(ViewValue("FontSize"), 14))
        txtRepeatColumnSet.Text = Convert.ToString(If(ViewValue("RepeatColumns"), 1))
        Interval = Convert.ToInt32(If(ViewValue("RefreshInterval"), 1))
        txtInterval.Text = Interval.ToString
        Dim color As String = Convert.ToString(ViewValue("HeaderColor"))
        ' HeaderColor is read as six hex digits RRGGBB: "FF8000" gives (255, 128, 0). A missing
        ' value converts to "", and any length other than six keeps the current color.
        If color.Length = 6 Then panelColor.BackColor = Drawing.Color.FromArgb(Convert.ToInt32(color.Substring(0, 2), 16), Convert.ToInt32(color.Substring(2, 2), 16), Convert.ToInt32(color.Substring(4, 2), 16))
        SelectLocation(cobLocation, ViewValue("FilterLocationSys"))
        SelectLocation(cobStatusLocation, ViewValue("FilterStatusLocationSys"))
        chkShowColumnsHeader.Checked = Convert.ToBoolean(If(ViewValue("ShowColumnHeaders"), True))
        chkShowRefreshingIn.Checked = Convert.ToBoolean(If(ViewValue("ShowRefreshingIn"), False))
        chkAutoScroll.Checked = Convert.ToBoolean(If(ViewValue("AutoScroll"), False))
        txtAutoScrollInterval.Text = Convert.ToString(ViewValue("AutoScrollInterval"))
        chkGrouping.Checked = Convert.ToBoolean(If(ViewValue("Grouping"), False))
        txtGroupScrollInterval.Text = Convert.ToString(ViewValue("GroupScrollInterval"))
        ' The stored flag says show, but the check box says hide, so the value is inverted. A
        ' missing value counts as True and leaves the box unchecked.
        chkHideEmptyGroups.Checked = Not Convert.ToBoolean(If(ViewValue("ShowEmptyGroups"), True))
        ' A missing value counts as 1. Any value that is neither PerPage nor SideBySide selects
        ' the header layout.
        Select Case Convert.ToInt32(If(ViewValue("SubGroupByType"), 1))
            Case ViewGroupingTypes.PerPage : rbtnPerPage.Checked = True
            Case ViewGroupingTypes.SideBySide : rbtnSideBySide.Checked = True
            Case Else : rbtnHeader.Checked = True
        End Select
        Dim displayGuests As Boolean = Convert.ToBoolean(If(ViewValue("DisplayGuests"), False))
        Dim displayUsers As Boolean = Convert.ToBoolean(If(ViewValue("DisplayUsers"), True))
        ' Resources win over everything else, then guests and users together, then guests alone.
        ' With neither people flag stored, the defaults (guests False, users True) select users.
        If Convert.ToBoolean(If(ViewValue("DisplayResources"), False)) Then
            rbDisplayResources.Checked = True
        ElseIf displayGuests AndAlso displayUsers Then
            rbDisplayBoth.Checked = True
        ElseIf displayGuests Then
            rbDisplayGuests.Checked = True
        Else
            rbDisplayUsers.Checked = True
        End If
        ' Only guests versus users is recorded, so both and resources are stored as
        ' "rbDisplayUsers".
        currentDisplayType = If(rbDisplayGuests.Checked, "rbDisplayGuests", "rbDisplayUsers")
        If Convert.ToInt32(If(ViewValue("BoardType"), 0)) = DAEIOBoard.BoardType.HTML Then rdoHTMLBoard.Checked = True Else rdoStandardBoard.Checked = True
        ' -1 is used when the view names no HTML board.
        activeBoard = Convert.ToInt32(If(ViewValue("HTMLStatusBoardSys"), -1))
        ' The order matters: the hidden columns for the current people choice must exist first,
        ' because the edit load skips any stored column not found in dgvColumns.
        LoadColumnsGridForNewView()
        LoadColumnsGridForEditView()
        ' The stored ColorReferenceSys is passed so that the combo can preselect it; a missing
        ' value becomes "".
        globalClass.FillCustomColumnsCombo(cobColumns, Convert.ToString(ViewValue("ColorReferenceSys")), False, rbDisplayGuests.Checked, customColumnsList, dataTypeFormatList)
        HandleControls()
    End Sub

    ''' <summary>
    ''' The combo resets to its first item and then switches to the item whose LocationSys matches.
    ''' The values are compared as strings, so 5 stored as Int64 still matches 5 as Int32. With no
    ''' match the first item stays selected, and a later match overrides an earlier one. Every item
    ''' must be a Location, or CType throws.
    ''' </summary>
    Private Sub SelectLocation(ByVal combo As ComboBox, ByVal locationSys As Object)
        If combo.Items.Count > 0 Then combo.SelectedIndex = 0
        If locationSys Is Nothing Then Return
        For Each item As Object In combo.Items
            If Convert.ToString(CType(item, Location).LocationSys) = Convert.ToString(locationSys) Then combo.SelectedItem = item
        Next
    End Sub

    ''' <summary>
    ''' One hidden grid column and one context menu item per custom column of the chosen people
    ''' (users or visitors); cmsItem_Click shows a column, its status-color check box and its
    ''' header row.
    ''' </summary>
    Private Sub LoadColumnsGridForNewView()
        ' All per-column state is cleared so that a rebuild, for example after the people choice
        ' changes, does not keep columns, menu items or check boxes from the old list.
        dgvColumns.Columns.Clear()
        cmsGridHeader.MenuItems.Clear()
        panelUseStatusColor.Controls.Clear()
        listOfInVisibleCheckBoxes = New HelperLibrary.ArrayList(Of CheckBox)
        listOfVisibleColumnSys.Clear()
        ' A throwaway combo serves only to get the column list from FillCustomColumnsCombo; it is
        ' disposed below.
        Dim guestColumns As New ComboBox
        globalClass.FillCustomColumnsCombo(guestColumns, "", False, rbDisplayGuests.Checked, customColumnsList, dataTypeFormatList)
        For Each cc As BDCustomColumns In guestColumns.Items
            ' Entries with CustomColumnSys 0 or below get no column.
            If cc.CustomColumnSys <= 0 Then Continue For
            ' The sys number as text is the shared key: the menu item, the status-color check box
            ' and the header row all use this Name.
            Dim column As New DataGridViewTextBoxColumn With {.Name = cc.CustomColumnSys.ToString, .HeaderText = cc.ToString, .Visible = False, .SortMode = DataGridViewColumnSortMode.NotSortable}
            dgvColumns.Columns.Add(column)
            Dim item As New MenuItem(cc.ToString, AddressOf cmsItem_Click) With {.Name = column.Name}
            cmsGridHeader.MenuItems.Add(item)
        Next
        guestColumns.Dispose()
        ' Every column is hidden at this point, so the header table comes out empty. Custom text
        ' from the old table is first saved into listOfCustomHeaders.
        ReloadColumnHeaders()
    End Sub

    ''' <summary>
    ''' Shows the stored columns of the view with their width, order, status color and header.
    ''' </summary>
    Private Sub LoadColumnsGridForEditView()
        If dsViewColumns Is Nothing OrElse dsViewColumns.Tables.Count = 0 Then Return
        ' Rows are sorted by ColumnDisplayOrder ascending when that column exists, so DisplayIndex
        ' values are assigned in increasing order; otherwise the table order is kept.
        Dim rows As DataRow() = dsViewColumns.Tables(0).Select("", If(dsViewColumns.Tables(0).Columns.Contains("ColumnDisplayOrder"), "ColumnDisplayOrder", ""))
        For Each row As DataRow In rows
            Dim name As String = Convert.ToString(row("CustomColumnSys"))
            If Not dgvColumns.Columns.Contains(name) Then Continue For
            ' The stored header text is put into listOfCustomHeaders before the column is shown,
            ' so header rows built from that list carry it.
            If row.Table.Columns.Contains("CustomDisplayName") AndAlso Not IsDBNull(row("CustomDisplayName")) Then listOfCustomHeaders(Convert.ToInt32(name)) = Convert.ToString(row("CustomDisplayName"))
            For Each item As MenuItem In cmsGridHeader.MenuItems
                ' The Checked test keeps a second row for the same column from clicking its menu
                ' item again.
                If item.Name = name AndAlso Not item.Checked Then cmsItem_Click(item, EventArgs.Empty)
            Next
            Dim column As DataGridViewColumn = dgvColumns.Columns(name)
            If row.Table.Columns.Contains("ColumnWidth") AndAlso Not IsDBNull(row("ColumnWidth")) Then column.Width = Convert.ToInt32(row("ColumnWidth"))
            ' The order is clamped to the last index: a stored 12 with 8 columns gives
            ' DisplayIndex 7.
            If row.Table.Columns.Contains("ColumnDisplayOrder") AndAlso Not IsDBNull(row("ColumnDisplayOrder")) Then column.DisplayIndex = Math.Min(Convert.ToInt32(row("ColumnDisplayOrder")), dgvColumns.Columns.Count - 1)
            ' IndexOfKey finds the check box by its Name and returns -1 when the column's box is
            ' not on the panel.
            Dim useStatusColor As Integer = panelUseStatusColor.Controls.IndexOfKey(name)
            If useStatusColor >= 0 AndAlso row.Table.Columns.Contains("UseStatusColor") AndAlso Not IsDBNull(row("UseStatusColor")) Then
                CType(panelUseStatusColor.Controls(useStatusColor), CheckBox).Checked = Convert.ToBoolean(row("UseStatusColor"))
            End If
        Next
        ' The headers and the check boxes are rebuilt after the widths and orders change, so both
        ' follow the final layout.
        ReloadColumnHeaders()
        RearrangeCheckBoxes("-1", False)
    End Sub

    ''' <summary>
    ''' Rebuilds dgvColumnHeaders with one row per visible column in display order; the Custom text
    ''' typed before is kept, else the stored one (listOfCustomHeaders).
    ''' </summary>
    Private Sub ReloadColumnHeaders()
        ' Custom text typed in the current table is saved before the table is replaced, so hiding
        ' and showing a column keeps the edit. An empty cell saves "", which overwrites any stored
        ' text.
        Dim previous As DataTable = TryCast(dgvColumnHeaders.DataSource, DataTable)
        If previous IsNot Nothing Then
            For Each row As DataRow In previous.Rows
                listOfCustomHeaders(Convert.ToInt32(row("CustomColumnSys"))) = Convert.ToString(row("Custom"))
            Next
        End If
        Dim headers As New DataTable
        headers.Columns.Add("CustomColumnSys")
        headers.Columns.Add("Column")
        headers.Columns.Add("Custom")
        ' Rows follow DisplayIndex; every Name parses as an integer because columns are created
        ' only from sys numbers.
        For Each column As DataGridViewColumn In dgvColumns.Columns.Cast(Of DataGridViewColumn).OrderBy(Function(c) c.DisplayIndex)
            If Not column.Visible Then Continue For
            Dim custom As String = Nothing
            ' Without stored text, custom stays Nothing and the Custom cell is left empty.
            listOfCustomHeaders.TryGetValue(Convert.ToInt32(column.Name), custom)
            headers.Rows.Add(column.Name, column.HeaderText, custom)
        Next
        dgvColumnHeaders.DataSource = headers
        ' The key column is hidden and the original name is read-only, so only Custom can be
        ' edited.
        If dgvColumnHeaders.Columns.Contains("CustomColumnSys") Then dgvColumnHeaders.Columns("CustomColumnSys").Visible = False
        If dgvColumnHeaders.Columns.Contains("Column") Then dgvColumnHeaders.Columns("Column").ReadOnly = True
    End Sub

    ''' <summary>
    ''' Shows (checked) or hides the status-color check box of a column, keeping hidden ones in
    ''' listOfInVisibleCheckBoxes, and lines the shown ones up under their grid columns. The name
    ''' "-1" only lines them up again.
    ''' </summary>
    Private Sub RearrangeCheckBoxes(ByVal columnName As String, ByVal checked As Boolean)
        If listOfInVisibleCheckBoxes Is Nothing Then listOfInVisibleCheckBoxes = New HelperLibrary.ArrayList(Of CheckBox)
        If columnName <> "-1" Then
            Dim index As Integer = panelUseStatusColor.Controls.IndexOfKey(columnName)
            ' A box hidden earlier is reused so that it keeps its Checked state; otherwise a new
            ' box of checkBoxWidth by checkBoxHeight is made.
            If checked AndAlso index < 0 Then
                Dim box As CheckBox = listOfInVisibleCheckBoxes.FirstOrDefault(Function(c) c.Name = columnName)
                If box Is Nothing Then
                    box = New CheckBox With {.Name = columnName, .Size = New Size(checkBoxWidth, checkBoxHeight)}
                Else
                    listOfInVisibleCheckBoxes.Remove(box)
                End If
                panelUseStatusColor.Controls.Add(box)
            ElseIf Not checked AndAlso index >= 0 Then
                Dim box As CheckBox = CType(panelUseStatusColor.Controls(index), CheckBox)
                panelUseStatusColor.Controls.Remove(box)
                listOfInVisibleCheckBoxes.Add(box)
            End If
        End If
        For Each box As CheckBox In panelUseStatusColor.Controls
            If Not dgvColumns.Columns.Contains(box.Name) Then Continue For
            Dim cell As Rectangle = dgvColumns.GetColumnDisplayRectangle(dgvColumns.Columns(box.Name).Index, False)
            ' The box is centred under its column: a cell at X 100 and 80 wide with a 16-wide box
            ' puts it at 132. A column that is not displayed yields an empty rectangle, which
            ' hides its box.
            box.Location = New Point(cell.X + Math.Max(0, (cell.Width - box.Width) \ 2), 0)
            box.Visible = cell.Width > 0
        Next
    End Sub

End Class
