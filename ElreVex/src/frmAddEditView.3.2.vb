' Supports the view editor's settings for group-by headers, status and group filters, the
' on-screen keyboard and HTML boards. ReloadGroupByHeaders builds a five-column table of entities
' for the chosen grouping and binds it to dgvGroupByHeaders. In that table, in-memory edits from
' listOfGroupByHeaders take precedence over saved values in dsViewGroupByHeaders. The grid's
' formatting and click handlers turn its two color columns into swatches that are changed through
' a picker. The board-mode radio buttons decide through HandleControls which settings tabs are
' present, and HTML mode calls LoadHTMLBoards, whose list is kept to one checked board tracked in
' activeBoard.
Option Explicit On

Imports HelperLibrary
Imports HelperLibrary.GroupGridView

Partial Public Class frmAddEditView
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Rebuilds the group-by headers grid for the grouping selected in cobGroupBy, and does nothing
    ''' while no item tag is selected. For each entity, the custom name and colors come first from
    ''' listOfGroupByHeaders, which holds rows shaped like this table and keyed by entity id. When
    ''' there is no such entry, they come from the first matching saved row in dsViewGroupByHeaders,
    ''' and otherwise they stay empty. Any exception is logged and the grid keeps its previous data
    ''' source.
    ''' </summary>
    Public Sub ReloadGroupByHeaders()
        Dim dt As DataTable

        Dim customRow As DataRow = Nothing
        Dim customName As String = String.Empty
        Dim backColor As String = String.Empty
        Dim foreColor As String = String.Empty

        If Not cobGroupBy.SelectedItemTag Is Nothing Then
            Try
                ' Column order here must match the order of the values passed to dt.Rows.Add
                ' below, and the names must match those the cell handlers look up.
                dt = New DataTable
                dt.Columns.Add("EntitySys")
                dt.Columns.Add("Default")
                dt.Columns.Add("Custom")
                dt.Columns.Add("Back Color")
                dt.Columns.Add("Fore Color")

                ' The item tag holds the grouping as an integer in string form. A grouping other
                ' than the ones handled below adds no rows, so an empty five-column table is
                ' bound.
                Dim groupBy As GroupingBy = CType(Integer.Parse(CStr(cobGroupBy.SelectedItemTag)), GroupingBy)

                Select Case groupBy
                    Case GroupingBy.Location, GroupingBy.ResourceLocation
                        ' Locations are loaded on demand the first time they are needed; after
                        ' that the cached collection is reused.
                        If colAvailableLocations.Count = 0 Then LoadAvailableLocations(Nothing)

                        Dim emptyRecord As New Location

                        ' Runs Count + 1 times: pass 0 adds a synthetic "<Unlocated>" entry with
                        ' id 0, and passes 1 through Count read the collection at those indexes.
                        ' With three locations the table gets four rows.
                        For x As Integer = 0 To colAvailableLocations.Count
                            If x = 0 Then
                                emptyRecord = New Location()
                                emptyRecord.LocationName = "<Unlocated>"
                                emptyRecord.LocationSys = 0
                            Else
                                emptyRecord = colAvailableLocations.Item(x)
                            End If

                            ' Reset on every pass so an entity with no custom data does not
                            ' inherit the previous entity's name or colors.
                            customRow = Nothing
                            customName = String.Empty
                            backColor = String.Empty
                            foreColor = String.Empty
                            If listOfGroupByHeaders.ContainsKey(emptyRecord.LocationSys) Then customRow = listOfGroupByHeaders.Item(emptyRecord.LocationSys)

                            If customRow Is Nothing Then
                                If Not dsViewGroupByHeaders Is Nothing Then
                                    ' The filter matches the current view, the selected grouping
                                    ' number and this entity's id. For example, with ViewId 12,
                                    ' tag 1 and entity 7 it reads ViewSys='12' AND
                                    ' ViewGroupByTypeSys = 1 AND EntitySys='7'. Only the first
                                    ' matching row is read.
                                    Dim rows() As DataRow = dsViewGroupByHeaders.Tables(0).Select("ViewSys='" & ViewId & "' AND ViewGroupByTypeSys = " & Integer.Parse(CStr(cobGroupBy.SelectedItemTag)) & " AND EntitySys='" & emptyRecord.LocationSys & "'")
                                    If Not rows Is Nothing And rows.Length > 0 Then

                                        ' Each column is checked before it is read, so saved data
                                        ' that lacks a column leaves that value empty. Null colors
                                        ' also stay empty, and the formatting handler then paints
                                        ' them in the default colors.
                                        If rows(0).Table.Columns.Contains("CustomDisplayName") Then
                                            customName = rows(0).Item("CustomDisplayName").ToString()
                                        End If
                                        If rows(0).Table.Columns.Contains("BackColor") Then
                                            If Not IsDBNull(rows(0).Item("BackColor")) Then
                                                backColor = rows(0).Item("BackColor")
                                            End If
                                        End If
                                        If rows(0).Table.Columns.Contains("ForeColor") Then
                                            If Not IsDBNull(rows(0).Item("ForeColor")) Then
                                                foreColor = rows(0).Item("ForeColor")
                                            End If
                                        End If
                                    End If
                                End If
                            Else
                                ' An in-memory entry wins over saved data; its columns share this
                                ' table's names.
                                customName = customRow.Item("Custom")
                                backColor = customRow.Item("Back Color")
                                foreColor = customRow.Item("Fore Color")
                            End If

                            dt.Rows.Add(emptyRecord.LocationSys, emptyRecord.LocationName, customName, backColor, foreColor)
                        Next

                    Case GroupingBy.Groups
                        ' Works like the locations case, with "<Ungrouped>" as the id-0 entry.
                        If colAvailableGroups.Count = 0 Then LoadAvailableGroups(Nothing)

                        Dim uGroup As New Group

                        For n As Integer = 0 To colAvailableGroups.Count
                            If n = 0 Then
                                uGroup = New Group()
                                uGroup.GroupName = "<Ungrouped>"
                                uGroup.GroupSys = 0
                            Else
                                uGroup = colAvailableGroups.Item(n)
                            End If

                            customRow = Nothing
                            customName = String.Empty
                            backColor = String.Empty
                            foreColor = String.Empty
                            If listOfGroupByHeaders.ContainsKey(uGroup.GroupSys) Then customRow = listOfGroupByHeaders.Item(uGroup.GroupSys)

                            If customRow Is Nothing Then
                                ' add values if previously saved
                                If Not dsViewGroupByHeaders Is Nothing Then
                                    ' Saved rows here are filtered with the fixed grouping number
                                    ' 2 rather than the selected tag.
                                    Dim rows() As DataRow = dsViewGroupByHeaders.Tables(0).Select("ViewSys='" & ViewId & "' AND ViewGroupByTypeSys = 2 AND EntitySys='" & uGroup.GroupSys & "'")
                                    If Not rows Is Nothing And rows.Length > 0 Then

                                        If rows(0).Table.Columns.Contains("CustomDisplayName") Then
                                            customName = rows(0).Item("CustomDisplayName").ToString()
                                        End If
                                        If rows(0).Table.Columns.Contains("BackColor") Then
                                            If Not IsDBNull(rows(0).Item("BackColor")) Then
                                                backColor = rows(0).Item("BackColor")
                                            End If
                                        End If
                                        If rows(0).Table.Columns.Contains("ForeColor") Then
                                            If Not IsDBNull(rows(0).Item("ForeColor")) Then
                                                foreColor = rows(0).Item("ForeColor")
                                            End If
                                        End If
                                    End If
                                End If

                            Else
                                customName = customRow.Item("Custom")
                                backColor = customRow.Item("Back Color")
                                foreColor = customRow.Item("Fore Color")

                            End If

                            dt.Rows.Add(uGroup.GroupSys, uGroup.GroupName, customName, backColor, foreColor)
                        Next

                End Select

                dgvGroupByHeaders.DataSource = dt

                ' Binding creates the grid columns from the table, so AdjustGrid is called after
                ' the data source is set.
                AdjustGrid(dgvGroupByHeaders)

            Catch ex As Exception
                Log.WriteLine(ex)

            End Try
        End If
    End Sub

    ''' <summary>
    ''' Rebuilds the header grid each time the grouping choice changes.
    ''' </summary>
    Private Sub cobGroupBy_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles cobGroupBy.SelectedIndexChanged
        Try
            ReloadGroupByHeaders()
        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub
    ''' <summary>
    ''' Renders the two color columns as solid swatches. A cell holds a color as the integer from
    ''' Color.ToArgb in text form. The text, background and both selection colors are painted in
    ''' that same color, which hides the number and keeps the swatch unchanged when the row is
    ''' selected. An empty value falls back to g_DefaultViewGroupBackColor or
    ''' g_DefaultViewGroupForeColor.
    ''' </summary>
    Private Sub dgvGroupByHeaders_CellFormatting(sender As Object, e As System.Windows.Forms.DataGridViewCellFormattingEventArgs)
        Try
            ' These cells are read-only so that a color can change only through the picker opened
            ' by the click handler, not by typing.
            dgvGroupByHeaders.Rows(e.RowIndex).Cells("Back Color").ReadOnly = True
            dgvGroupByHeaders.Rows(e.RowIndex).Cells("Fore Color").ReadOnly = True

            If dgvGroupByHeaders.Rows(e.RowIndex).Cells("Back Color").Value <> "" Then
                ' For example, a stored value of -65536 converts to opaque red.
                Dim selectedBackColor As Color = Color.FromArgb(Convert.ToInt32(dgvGroupByHeaders.Rows(e.RowIndex).Cells("Back Color").Value))

                dgvGroupByHeaders.Rows(e.RowIndex).Cells("Back Color").Style.BackColor = selectedBackColor
                dgvGroupByHeaders.Rows(e.RowIndex).Cells("Back Color").Style.ForeColor = selectedBackColor
                dgvGroupByHeaders.Rows(e.RowIndex).Cells("Back Color").Style.SelectionBackColor = selectedBackColor
                dgvGroupByHeaders.Rows(e.RowIndex).Cells("Back Color").Style.SelectionForeColor = selectedBackColor
            Else
                dgvGroupByHeaders.Rows(e.RowIndex).Cells("Back Color").Style.BackColor = g_DefaultViewGroupBackColor
                dgvGroupByHeaders.Rows(e.RowIndex).Cells("Back Color").Style.ForeColor = g_DefaultViewGroupBackColor
                dgvGroupByHeaders.Rows(e.RowIndex).Cells("Back Color").Style.SelectionBackColor = g_DefaultViewGroupBackColor
                dgvGroupByHeaders.Rows(e.RowIndex).Cells("Back Color").Style.SelectionForeColor = g_DefaultViewGroupBackColor
            End If

            If dgvGroupByHeaders.Rows(e.RowIndex).Cells("Fore Color").Value <> "" Then
                Dim selectedForeColor As Color = Color.FromArgb(Convert.ToInt32(dgvGroupByHeaders.Rows(e.RowIndex).Cells("Fore Color").Value))

                dgvGroupByHeaders.Rows(e.RowIndex).Cells("Fore Color").Style.BackColor = selectedForeColor
                dgvGroupByHeaders.Rows(e.RowIndex).Cells("Fore Color").Style.ForeColor = selectedForeColor
                dgvGroupByHeaders.Rows(e.RowIndex).Cells("Fore Color").Style.SelectionBackColor = selectedForeColor
                dgvGroupByHeaders.Rows(e.RowIndex).Cells("Fore Color").Style.SelectionForeColor = selectedForeColor
            Else
                dgvGroupByHeaders.Rows(e.RowIndex).Cells("Fore Color").Style.BackColor = g_DefaultViewGroupForeColor
                dgvGroupByHeaders.Rows(e.RowIndex).Cells("Fore Color").Style.ForeColor = g_DefaultViewGroupForeColor
                dgvGroupByHeaders.Rows(e.RowIndex).Cells("Fore Color").Style.SelectionBackColor = g_DefaultViewGroupForeColor
                dgvGroupByHeaders.Rows(e.RowIndex).Cells("Fore Color").Style.SelectionForeColor = g_DefaultViewGroupForeColor
            End If

        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub
    ''' <summary>
    ''' Opens the color picker for a click on either color column, starting from the cell's current
    ''' background. The picker's ReturnColor is written to the cell style and, as an ARGB integer,
    ''' to the cell value, which the formatting handler then renders on later paints.
    ''' </summary>
    Private Sub dgvGroupByHeaders_CellClick(sender As Object, e As System.Windows.Forms.DataGridViewCellEventArgs)
        ' Clicks on the row header column have a negative index and are ignored.
        If e.ColumnIndex < 0 Then Exit Sub
        If dgvGroupByHeaders.Columns(e.ColumnIndex).Name = "Back Color" OrElse dgvGroupByHeaders.Columns(e.ColumnIndex).Name = "Fore Color" Then
            Try
                Dim cpf As ColorPicker = New ColorPicker()

                cpf.ReturnColor = dgvGroupByHeaders.Rows(e.RowIndex).Cells(e.ColumnIndex).Style.BackColor
                cpf.ShowDialog()

                dgvGroupByHeaders.Rows(e.RowIndex).Cells(e.ColumnIndex).Style.BackColor = cpf.ReturnColor
                dgvGroupByHeaders.Rows(e.RowIndex).Cells(e.ColumnIndex).Style.ForeColor = cpf.ReturnColor
                dgvGroupByHeaders.Rows(e.RowIndex).Cells(e.ColumnIndex).Value = cpf.ReturnColor.ToArgb()

            Catch ex As Exception
                Log.WriteLine(ex)
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Sets every status item to match the select-all box. The item-check handler is detached
    ''' during the loop; otherwise each change would re-evaluate the select-all box and write to it
    ''' while it is being applied.
    ''' </summary>
    Private Sub chkAllStatuses_CheckedChanged(sender As System.Object, e As System.EventArgs)
        Try
            RemoveHandler lstStatuses.ItemCheck, AddressOf lstStatuses_ItemCheck

            For i As Integer = 0 To lstStatuses.Items.Count - 1 Step 1
                lstStatuses.Items(i).Checked = chkAllStatuses.Checked
            Next

            AddHandler lstStatuses.ItemCheck, AddressOf lstStatuses_ItemCheck

        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Keeps the select-all box in step with individual items. ItemCheck fires before the item's
    ''' state changes, so CheckedItems does not yet include that item. For example, with five items
    ''' of which four are checked, checking the fifth gives 4 + 1 = 5 and the box becomes checked.
    ''' Unchecking any item clears the box. The box's own handler is detached around these writes so
    ''' they do not check or uncheck every item.
    ''' </summary>
    Private Sub lstStatuses_ItemCheck(sender As System.Object, e As System.Windows.Forms.ItemCheckEventArgs)
        Try
            RemoveHandler chkAllStatuses.CheckedChanged, AddressOf chkAllStatuses_CheckedChanged

            If e.NewValue = CheckState.Checked AndAlso lstStatuses.CheckedItems.Count + 1 = lstStatuses.Items.Count Then
                chkAllStatuses.Checked = True

            ElseIf e.NewValue = False Then
                chkAllStatuses.Checked = False

            End If

            AddHandler chkAllStatuses.CheckedChanged, AddressOf chkAllStatuses_CheckedChanged

        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Works like the status select-all, applied to the group list.
    ''' </summary>
    Private Sub chkAllGroups_CheckedChanged(sender As System.Object, e As System.EventArgs)
        Try
            RemoveHandler lstGroups.ItemCheck, AddressOf lstGroups_ItemCheck

            For i As Integer = 0 To lstGroups.Items.Count - 1 Step 1
                lstGroups.Items(i).Checked = chkAllGroups.Checked
            Next

            AddHandler lstGroups.ItemCheck, AddressOf lstGroups_ItemCheck

        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Uses the same counting as for statuses: the +1 stands for the item that is about to become
    ''' checked.
    ''' </summary>
    Private Sub lstGroups_ItemCheck(sender As System.Object, e As System.Windows.Forms.ItemCheckEventArgs)
        Try
            RemoveHandler chkAllGroups.CheckedChanged, AddressOf chkAllGroups_CheckedChanged

            If e.NewValue = CheckState.Checked AndAlso lstGroups.CheckedItems.Count + 1 = lstGroups.Items.Count Then
                chkAllGroups.Checked = True

            ElseIf e.NewValue = False Then
                chkAllGroups.Checked = False

            End If

            AddHandler chkAllGroups.CheckedChanged, AddressOf chkAllGroups_CheckedChanged

        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub


    ''' <summary>
    ''' Opens the on-screen keyboard for a click on a "Custom" cell of whichever grid raised the
    ''' event, starting from the cell's current text. The result is written back only when the
    ''' keyboard closes with OK. Header clicks have negative indexes and are ignored.
    ''' </summary>
    Private Sub dgv_CellClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs)
        Try
            If e.RowIndex < 0 OrElse e.ColumnIndex < 0 Then Exit Sub

            Dim dgv As DataGridView = CType(sender, DataGridView)

            If dgv.Columns(e.ColumnIndex).Name = "Custom" Then
                Try
                    ' Only one keyboard may be open at a time. KeyboardForm is cleared when the
                    ' dialog closes so the next click can open a new one.
                    If KeyboardForm Is Nothing Then
                        KeyboardForm = New frmKeyBoard
                        KeyboardForm.UseStyle = False
                        KeyboardForm.KeyboardResults = dgv.Rows(e.RowIndex).Cells(e.ColumnIndex).Value

                        If KeyboardForm.ShowDialog = Windows.Forms.DialogResult.OK Then
                            dgv.Rows(e.RowIndex).Cells(e.ColumnIndex).Value = KeyboardForm.KeyboardResults
                        End If
                        KeyboardForm = Nothing
                    End If
                Catch ex As Exception
                    Log.WriteLine(ex)
                End Try
            End If

        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Fills lstHTMLBoards with the boards of one type and checks one of them: type 1, or 2 when
    ''' rbDisplayResources is checked. The list is cleared, columns included, and rebuilt on every
    ''' call. Each item's Tag holds the board id, which is compared with activeBoard. activeBoard is
    ''' taken from the first row of dsView, or is -1 when dsView is absent.
    ''' </summary>
    Public Sub LoadHTMLBoards()
        Cursor.Current = Cursors.WaitCursor
        lstHTMLBoards.Clear()

        lstHTMLBoards.View = View.Details
        lstHTMLBoards.CheckBoxes = True
        lstHTMLBoards.FullRowSelect = True
        ' The list is sized to the tab minus a margin. The checkbox column takes a fifth of that
        ' width and the name column the rest, less 20. With a 520-pixel tab the list is 500 wide,
        ' giving columns of 100 and 380.
        lstHTMLBoards.Width = tabHTMLBoards.Width - 20
        lstHTMLBoards.Location = New Drawing.Point(0, lstHTMLBoards.Location.Y)

        Dim hd As New ColumnHeader
        hd.Text = "Default"
        hd.TextAlign = HorizontalAlignment.Center
        hd.Width = CInt(Int(lstHTMLBoards.Width / 5))
        lstHTMLBoards.Columns.Add(hd)

        hd = New ColumnHeader
        hd.Text = "HTML Board Name"
        hd.TextAlign = HorizontalAlignment.Center
        hd.Width = CInt(lstHTMLBoards.Width - Int(lstHTMLBoards.Width / 5) - 20)
        lstHTMLBoards.Columns.Add(hd)

        Dim item2Add As ListViewItem
        Dim rowName As String

        Dim typeSys As Integer = 1

        If rbDisplayResources.Checked Then
            typeSys = 2
        End If

        Try
            Dim tabIndex As Integer = tabViewSettings.TabPages.IndexOf(tabHTMLBoards)
            ' Boards are fetched only while the HTML tab is present and enabled; otherwise the
            ' previously loaded dsHTMLBoards is reused.
            If tabIndex >= 0 AndAlso tabViewSettings.TabPages(tabIndex).Enabled() Then
                dsHTMLBoards = daBoard.GetAllHTMLStatusBoards(g_OrganizationSys, typeSys)
            End If

            ' Get Active Board
            If Not Me.dsView Is Nothing Then
                If Me.dsView.Tables(0).Columns.Contains("HTMLStatusBoardSys") Then
                    ' Only the first row is read. When dsView exists but lacks this column,
                    ' activeBoard keeps its current value.
                    Me.activeBoard = Convert.ToInt32(Me.dsView.Tables(0).Rows(0).Item("HTMLStatusBoardSys"))
                End If
            Else
                activeBoard = -1
            End If

            Dim isChecked As Boolean = False
            If Not Me.dsHTMLBoards Is Nothing AndAlso Me.dsHTMLBoards.Tables.Count > 0 Then
                For x As Integer = 0 To Me.dsHTMLBoards.Tables(0).Rows.Count - 1 Step 1
                    ' Rows of other board types are skipped, and no row is added unless the type
                    ' column exists.
                    If Me.dsHTMLBoards.Tables(0).Columns.Contains("HTMLStatusBoardTypeSys") AndAlso Convert.ToInt32(Me.dsHTMLBoards.Tables(0).Rows(x).Item("HTMLStatusBoardTypeSys")) = typeSys Then
                        item2Add = New ListViewItem
                        ' The first column shows only the checkbox, so its text is empty.
                        item2Add.Text = Nothing 'checkstate
                        rowName = Me.dsHTMLBoards.Tables(0).Rows(x).Item("HTMLStatusBoardName").ToString 'default 
                        item2Add.SubItems.Add(rowName) 'defaultdescription
                        lstHTMLBoards.Items.Add(item2Add)
                        lstHTMLBoards.Items(x).Tag = Convert.ToInt32(Me.dsHTMLBoards.Tables(0).Rows(x).Item("HTMLStatusBoardSys"))

                        If lstHTMLBoards.Items(x).Tag = activeBoard Then
                            lstHTMLBoards.Items(x).Checked = True
                            isChecked = True
                        End If

                    End If
                Next
            End If

            With lstHTMLBoards
                ' When no item matched activeBoard, the first board is checked as a fallback.
                ' Otherwise, when the list is empty or a board was already checked, a pending
                ' exception left in o.DataAccess.exFromLoadSQL is shown once and then cleared so
                ' it is not shown again.
                If .Items.Count >= 1 AndAlso Not isChecked Then
                    If .Items(0).Tag <> activeBoard Then
                        Try
                            .Items(0).Checked = True
                        Catch ex As Exception
                            Log.WriteLine(ex)
                        End Try
                    End If
                ElseIf Not o.DataAccess.exFromLoadSQL Is Nothing Then
                    AdvMessageBox.Show(o.DataAccess.exFromLoadSQL, "Error", AdvMessageBoxIcon.Stop)
                    o.DataAccess.exFromLoadSQL = Nothing
                End If
            End With

        Catch ex As Exception
            Log.WriteLine(ex)
        End Try

        ' This line is also reached after a caught exception, because the Try above handles it.
        Cursor.Current = Cursors.Default
    End Sub

    ''' <summary>
    ''' Handles both board-mode radio buttons. A switch raises it once for the button being cleared
    ''' and once for the one being set, and boards are loaded only when HTML mode is the one
    ''' checked.
    ''' </summary>
    Private Sub rdoStandardBoard_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles rdoHTMLBoard.CheckedChanged, rdoStandardBoard.CheckedChanged
        Try
            HandleControls()
            If rdoHTMLBoard.Checked Then LoadHTMLBoards()
        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Shows the tabs that belong to the chosen board mode and removes the others. Standard mode
    ''' has the standard, columns and column headers tabs, plus the group-by headers tab only while
    ''' grouping is enabled. HTML mode has only the HTML boards tab. Added pages go to the end of
    ''' the tab strip, so their order follows the order of these calls.
    ''' </summary>
    Public Sub HandleControls()
        If rdoStandardBoard.Checked Then
            If Not tabViewSettings.TabPages.Contains(tabStandard) Then
                tabViewSettings.TabPages.Add(tabStandard)
            End If

            If Not tabViewSettings.TabPages.Contains(tabColumns) Then
                tabViewSettings.TabPages.Add(tabColumns)
            End If

            If Not tabViewSettings.TabPages.Contains(tabColumnHeaders) Then
                tabViewSettings.TabPages.Add(tabColumnHeaders)
            End If

            If chkGrouping.Checked Then
                If Not tabViewSettings.TabPages.Contains(tabGroupByHeaders) Then
                    tabViewSettings.TabPages.Add(tabGroupByHeaders)
                End If
            End If

            tabViewSettings.TabPages.Remove(tabHTMLBoards)
        Else
            tabViewSettings.TabPages.Remove(tabColumnHeaders)
            tabViewSettings.TabPages.Remove(tabColumns)
            tabViewSettings.TabPages.Remove(tabStandard)

            If tabViewSettings.TabPages.Contains(tabGroupByHeaders) Then
                tabViewSettings.TabPages.Remove(tabGroupByHeaders)
            End If

            If Not tabViewSettings.TabPages.Contains(tabHTMLBoards) Then
                tabViewSettings.TabPages.Add(tabHTMLBoards)
            End If
        End If

        ' Resources can be chosen only for HTML boards. If the option is disabled while it is
        ' selected, users is selected instead so that no disabled option stays checked.
        rbDisplayResources.Enabled = rdoHTMLBoard.Checked

        If Not rbDisplayResources.Enabled AndAlso rbDisplayResources.Checked Then
            Me.rbDisplayUsers.Checked = True
        End If
    End Sub

    ''' <summary>
    ''' Limits the list to one checked board and records the choice in activeBoard.
    ''' </summary>
    Private Sub lstHTMLBoards_ItemCheck(sender As Object, e As System.Windows.Forms.ItemCheckEventArgs)
        Try
            For i As Integer = 0 To lstHTMLBoards.Items.Count - 1
                If lstHTMLBoards.Items(i) IsNot Nothing Then
                    ' When another board is checked, the board being changed becomes active and
                    ' the other is unchecked, which raises this handler again for it. For example,
                    ' with boards 5 (checked and active) and 7, clicking 7 sets activeBoard to 7
                    ' and unchecks 5. In the nested call, board 5 is no longer active, so its
                    ' uncheck is allowed.
                    If i <> e.Index AndAlso lstHTMLBoards.Items(i).Checked Then
                        activeBoard = CInt(lstHTMLBoards.Items(e.Index).Tag)
                        Try
                            lstHTMLBoards.Items(i).Checked = False
                            Exit For
                        Catch ex As Exception
                            Log.WriteLine(ex)
                            Exit For
                        End Try
                    ElseIf i = e.Index AndAlso lstHTMLBoards.Items(i).Checked AndAlso e.NewValue = CheckState.Unchecked AndAlso (activeBoard = lstHTMLBoards.Items(i).Tag OrElse activeBoard <= 0) Then
                        activeBoard = CInt(lstHTMLBoards.Items(i).Tag)
                        e.NewValue = CheckState.Checked
                    End If
                End If
            Next

        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Opens the HTML board designer for the board type picked by the display radio buttons: users,
    ''' unless resources is selected.
    ''' </summary>
    Private Sub btnHTMLDesigner_Click(sender As System.Object, e As System.EventArgs)
        Try
            Dim boardType As HTMLStatusBoardTypes = HTMLStatusBoardTypes.Users

            If rbDisplayResources.Checked Then
                boardType = HTMLStatusBoardTypes.Resources
            End If

            o.LoadForm.HTMLBoardDesigner(boardType)

        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Opens the board resources folder, under local application data by company and product name,
    ''' in the system shell. When the folder is absent it is created first, along with any missing
    ''' parent folders.
    ''' </summary>
    Private Sub btnHTMLResources_Click(sender As System.Object, e As System.EventArgs)
        Dim path As String
        path = IO.Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData), Application.CompanyName, Application.ProductName, "BoardResources")

        If Not IO.Directory.Exists(path) Then
            IO.Directory.CreateDirectory(path)
        End If

        Process.Start(path)
    End Sub

End Class
