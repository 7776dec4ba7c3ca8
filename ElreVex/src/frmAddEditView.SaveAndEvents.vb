' Saves a board view edited in this form and handles the form's input events. On save, checks
' validates the text fields and stores the refresh, auto-scroll and group-scroll intervals in form
' fields that the insert or update call then reads, so it must run first. The view row is written
' through Main.daBoard, and the resulting ViewId keys one SQL batch that deletes and re-creates
' the view's filters, custom columns and group-by headers. The event handlers keep the column
' grid, its header menu, listOfVisibleColumnSys and the total-width label in step, and open the
' shared on-screen keyboard for text boxes.
Imports System.Text
Imports System.Windows.Forms
Imports DAEIOBoard.BasicData
Imports HelperLibrary
Partial Public Class frmAddEditView
    Inherits Form

#Region "Methods"
    ''' <summary>
    ''' Validates, writes the view row, sends the batch of child-row commands, drops hidden grid
    ''' columns and then runs the cancel handler. Failures inside the inner Try are shown to the
    ''' user; anything thrown before it, such as a missing location selection, is only logged by the
    ''' outer Catch.
    ''' </summary>
    Private Sub cmdSave_Click(sender As Object, e As EventArgs) Handles cmdSave.Click
        Try
            Cursor.Current = Cursors.WaitCursor

            ' checks must come first: it sets Interval, autoScrollInterval and
            ' groupScrollInterval, which are passed to Views_Insert and Views_Update below.
            If checks() = False Then Exit Sub

            Dim isColumnVisible As Boolean = False
            ' A view needs at least one visible column; the scan stops at the first one found.
            For i As Integer = 0 To dgvColumns.Columns.Count - 1
                If dgvColumns.Columns(i).Visible Then
                    isColumnVisible = True
                    Exit For
                End If
            Next
            If isColumnVisible = False Then
                AdvMessageBox.Show(GlobalMessages.GetText(GlobalMessages.PromptMessages.CannotSaveWithoutColumns), "Error", AdvMessageBoxIcon.Error)
                Exit Sub
            End If

            Dim strName As String = txtViewName.Text.Trim
            Dim organizationSys As Integer = Main.g_OrganizationSys
            ' 14 is only a fallback, since checks has already rejected an empty or non-numeric
            ' font size.
            Dim fontSize As Integer = 14
            If txtFontSize.Text.Trim <> "" Then
                Try
                    fontSize = Integer.Parse(txtFontSize.Text)
                Catch ex As Exception
                    Log.WriteLine(ex)
                    fontSize = 14
                End Try
            End If
            Dim backColor As String = ""
            Dim red As String = ""
            Dim green As String = ""
            Dim blue As String = ""

            ' Each RGB byte becomes two hex digits, padded with a leading 0 when needed, and the
            ' three are joined into six characters. Example: a colour of (255, 10, 0) gives "FF",
            ' "0A" and "00", so backColor is "FF0A00".
            red = Conversion.Hex(panelColor.BackColor.R.ToString)
            If red.Length = 1 Then red = 0 & red
            green = Conversion.Hex(panelColor.BackColor.G.ToString)
            If green.Length = 1 Then green = 0 & green
            blue = Conversion.Hex(panelColor.BackColor.B.ToString)
            If blue.Length = 1 Then blue = 0 & blue
            backColor &= red
            backColor &= green
            backColor &= blue

            Dim intRepeatColSet As Integer = 1
            If (txtRepeatColumnSet.Text IsNot "") Then
                Try
                    intRepeatColSet = Integer.Parse(txtRepeatColumnSet.Text.Trim)
                Catch ex As Exception
                    Log.WriteLine(ex)
                    intRepeatColSet = 1
                End Try
            End If

            Dim layout As Integer = -1

            ' The layout is the LocationSys of the selected location parsed as an integer; with no
            ' selection the cast yields Nothing and the member access throws into the outer Catch.
            layout = Integer.Parse(CType(cobLocation.SelectedItem, Location).LocationSys)

            Dim groupByColumnSys As Integer? = Nothing
            Dim displayOnRows As Integer? = Nothing

            ' Group-by values are sent only when grouping is on; otherwise both stay Nothing.
            ' displayOnRows is 1, 2 or 3 by which radio button is chosen, and stays Nothing if
            ' none is.
            If chkGrouping.Checked Then
                groupByColumnSys = Integer.Parse(cobGroupBy.SelectedItemTag)

                If rbtnHeader.Checked Then
                    displayOnRows = 1
                ElseIf rbtnPerPage.Checked Then
                    displayOnRows = 2
                ElseIf rbtnSideBySide.Checked Then
                    displayOnRows = 3
                End If
            End If

            Dim autoStatusLocation As Integer = -1
            Dim statusLocation As Location = CType(cobStatusLocation.SelectedItem, Location)

            Dim dsReturn As New DataSet
            Dim cc As BDCustomColumns = CType(cobColumns.SelectedItem, BDCustomColumns)
            Dim customColumnSys As Integer? = Nothing
            ' A custom column is passed only when one is selected and its CustomColumnSys is zero
            ' or more; a negative value sends Nothing.
            If cc IsNot Nothing AndAlso cc.CustomColumnSys > -1 Then
                customColumnSys = cc.CustomColumnSys
            End If

            autoStatusLocation = Integer.Parse(statusLocation.LocationSys)

            Try
                Dim displayGuest As Boolean = rbDisplayGuests.Checked
                Dim displayEmployee As Boolean = rbDisplayUsers.Checked
                ' Choosing Both turns on guests and employees together; otherwise only the one
                ' chosen radio's flag is True.
                If rbDisplayBoth.Checked Then
                    displayGuest = True
                    displayEmployee = True
                End If

                ' ViewId 0 or -1 marks a new view, so it is inserted; any other value updates the
                ' existing row. Board type is 0 for a standard board and 1 otherwise, and the HTML
                ' board id is the Tag of the first checked item, which checks guarantees exists
                ' when the HTML option is chosen.
                If ViewId = 0 OrElse ViewId = -1 Then
                    dsReturn = Main.daBoard.Views_Insert(Nothing, strName, organizationSys, Nothing, fontSize, backColor, intRepeatColSet, Nothing, Interval, layout, -1, chkShowColumnsHeader.Checked, chkShowRefreshingIn.Checked, displayGuest, displayEmployee, autoStatusLocation, -1, customColumnSys, chkAutoScroll.Checked, autoScrollInterval, chkGrouping.Checked, displayOnRows, groupByColumnSys, groupScrollInterval, Not chkHideEmptyGroups.Checked, If(rdoStandardBoard.Checked, 0, 1), If(rdoHTMLBoard.Checked, lstHTMLBoards.CheckedItems(0).Tag, -1), rbDisplayResources.Checked)
                    If dsReturn IsNot Nothing AndAlso dsReturn.Tables.Count > 0 Then
                        ' The new view's id is read from the first cell of the first row of the
                        ' first returned table, so the batch below refers to the freshly inserted
                        ' row.
                        ViewId = Integer.Parse(dsReturn.Tables(0).Rows(0)(0).ToString)
                    Else
                        ' The data layer keeps its last SQL exception in exFromLoadSQL; it is
                        ' shown as the inner exception and then cleared, so a later failure is not
                        ' reported with this one.
                        If Main.o.DataAccess.exFromLoadSQL IsNot Nothing Then
                            AdvMessageBox.Show(New Exception("Failed to save view data", Main.o.DataAccess.exFromLoadSQL))
                            Main.o.DataAccess.exFromLoadSQL = Nothing
                        Else
                            AdvMessageBox.Show(New Exception("Failed to save view data"))
                        End If
                        Exit Sub
                    End If
                    If dsReturn Is Nothing OrElse dsReturn.Tables.Count = 0 Then
                        AdvMessageBox.Show(New Exception("Failed to save view data"))
                        Exit Sub
                    End If
                Else
                    dsReturn = Main.daBoard.Views_Update(ViewId, strName, organizationSys, 0, fontSize, backColor, intRepeatColSet, 0, Interval, layout, -1, chkShowColumnsHeader.Checked, chkShowRefreshingIn.Checked, displayGuest, displayEmployee, autoStatusLocation, -1, customColumnSys, chkAutoScroll.Checked, autoScrollInterval, chkGrouping.Checked, displayOnRows, groupByColumnSys, groupScrollInterval, Not chkHideEmptyGroups.Checked, If(rdoStandardBoard.Checked, 0, 1), If(rdoHTMLBoard.Checked, lstHTMLBoards.CheckedItems(0).Tag, -1), rbDisplayResources.Checked)
                End If

                Dim sbQuery As New StringBuilder
                ' Filters are replaced, not merged: every existing filter row is deleted first,
                ' then one insert is added per checked status and per checked group.
                sbQuery.AppendLine(String.Format("EXEC dbo.eb_DeleteViewFilters @ViewSys={0} ", Main.o.DataAccess.DBInNum(ViewId, False)))

                For i As Integer = 0 To lstStatuses.Items.Count - 1
                    If lstStatuses.Items.Item(i).Checked Then
                        ' Format argument 0 is Nothing and is not referenced; placeholders 1 to 3
                        ' take the view id, filter type and the item's Tag as an Int32.
                        sbQuery.AppendLine(String.Format("EXEC dbo.eb_InsertUpdateViewFilters @ViewSys= {1}, @ViewFilterTypeSys= {2}, @EntitySys= {3} ", Nothing, Main.o.DataAccess.DBInNum(ViewId, False), Main.o.DataAccess.DBInNum(Integer.Parse(ViewFilterTypes.Status), False), Main.o.DataAccess.DBInNum(Convert.ToInt32(lstStatuses.Items.Item(i).Tag), False)))
                    End If
                Next

                For i As Integer = 0 To lstGroups.Items.Count - 1
                    If lstGroups.Items.Item(i).Checked Then
                        sbQuery.AppendLine(String.Format("EXEC dbo.eb_InsertUpdateViewFilters @ViewSys= {1}, @ViewFilterTypeSys= {2}, @EntitySys= {3}", Nothing, Main.o.DataAccess.DBInNum(ViewId, False), Main.o.DataAccess.DBInNum(Integer.Parse(ViewFilterTypes.Group), False), Main.o.DataAccess.DBInNum(Convert.ToInt32(lstGroups.Items.Item(i).Tag), False)))
                    End If
                Next

                ' Custom columns follow the same pattern: delete all, then re-insert one row per
                ' visible grid column.
                sbQuery.AppendLine(String.Format("EXEC dbo.eb_DeleteViewCustomColumns @ViewSys={0} ", Main.o.DataAccess.DBInNum(ViewId, False)))
                Dim dt As DataTable = dgvColumnHeaders.DataSource


                For i As Integer = 0 To dgvColumns.Columns.Count - 1
                    If dgvColumns.Columns(i).Visible = True Then
                        isColumnVisible = True
                        Dim useStatusColor As Boolean = False
                        Dim customDisplayName As String = Nothing
                        ' The status-colour checkbox for a column is found by using the column's
                        ' Name as the control key; with no matching control, useStatusColor stays
                        ' False.
                        Dim indexOfUseStatusColor As Integer = panelUseStatusColor.Controls.IndexOfKey(dgvColumns.Columns(i).Name)
                        If indexOfUseStatusColor >= 0 Then
                            useStatusColor = CType(panelUseStatusColor.Controls(indexOfUseStatusColor), CheckBox).Checked
                        End If

                        ' The display name comes from the dgvColumnHeaders row whose
                        ' CustomColumnSys text equals the column Name; with no match it stays
                        ' Nothing.
                        For Each row As DataRow In dt.Rows
                            If dgvColumns.Columns(i).Name = Convert.ToString(row("CustomColumnSys")) Then
                                customDisplayName = Convert.ToString(row("Custom")).Trim
                                Exit For
                            End If
                        Next

                        ' The column Name is sent as CustomColumnSys, along with its width and its
                        ' position among visible columns only, from VisibleDisplayIndex.
                        sbQuery.AppendLine(String.Format("EXEC dbo.eb_InsertUpdateViewCustomColumns @ViewSys= {1}, @CustomColumnSys= {2}, @ColumnWidth= {3}, @ColumnDisplayOrder= {4}, @UseStatusColor= {5}, @CustomDisplayName= {6}", Nothing, Main.o.DataAccess.DBInNum(ViewId, False), Main.o.DataAccess.DBInNum(dgvColumns.Columns(i).Name, False), Main.o.DataAccess.DBInNum(dgvColumns.Columns(i).Width, False), Main.o.DataAccess.DBInNum(VisibleDisplayIndex(dgvColumns.Columns(i)), False), Main.o.DataAccess.DBInNum(useStatusColor, False), Main.o.DataAccess.DBIn(customDisplayName, False, False, False, False)))

                    End If
                Next

                'GroupBy
                sbQuery.AppendLine(String.Format("EXEC dbo.eb_DeleteViewGroupByHeaders @ViewSys={0} ", Main.o.DataAccess.DBInNum(ViewId, False)))
                ' Group-by headers are always deleted, but re-inserted only while the group-by
                ' headers tab is on the form.
                If tabViewSettings.TabPages.Contains(tabGroupByHeaders) Then
                    Dim dtGroupBy As DataTable = dgvGroupByHeaders.DataSource
                    For Each row As DataRow In dtGroupBy.Rows
                        Dim backColorHeader As Integer? = Nothing
                        Dim foreColorHeader As Integer? = Nothing

                        ' A blank colour cell leaves the value Nothing, which is then passed on as
                        ' the text "NULL"; a non-blank cell must convert to Int32 or the save
                        ' fails.
                        If Convert.ToString(row("Back Color")).Trim() <> "" Then
                            backColorHeader = Convert.ToInt32(row("Back Color"))
                        End If
                        If Convert.ToString(row("Fore Color")).Trim() <> "" Then
                            foreColorHeader = Convert.ToInt32(row("Fore Color"))
                        End If
                        sbQuery.AppendLine(String.Format("EXEC dbo.eb_InsertUpdateViewGroupByHeaders @ViewSys= {1}, @ViewGroupByTypeSys= {2}, @EntitySys= {3}, @CustomDisplayName= {4}, @BackColor= {5}, @ForeColor= {6}", Nothing, Main.o.DataAccess.DBInNum(ViewId, False), Main.o.DataAccess.DBInNum(Integer.Parse(cobGroupBy.SelectedItemTag), False), Main.o.DataAccess.DBInNum(row.Item("EntitySys"), False), Main.o.DataAccess.DBIn(Convert.ToString(row("Custom")).Trim(), False, False, False, False), Main.o.DataAccess.DBIn(IIf(backColorHeader.HasValue, backColorHeader, "NULL"), False, False, False, False), Main.o.DataAccess.DBIn(IIf(foreColorHeader.HasValue, foreColorHeader, "NULL"), False, False, False, False)))

                    Next

                End If

                ' All the delete and insert commands built above go in this single call, after the
                ' view row itself has been written.
                Main.o.DataAccess.LoadSQLFromWeb(sbQuery.ToString)

                ' Removing a column shifts the later indexes down, so setting i to -1 makes Next
                ' restart the scan at 0. The loop ends only after a full pass finds no hidden
                ' column. After the save, hidden columns are removed from the on-screen grid itself.
                For i As Integer = 0 To dgvColumns.Columns.Count - 1
                    ' The For bound was fixed before any removal, so once columns are removed i
                    ' can run past the end of the collection; this check stops the index from
                    ' going out of range.
                    If i < dgvColumns.Columns.Count AndAlso dgvColumns.Columns(i).Visible = False Then
                        dgvColumns.Columns.RemoveAt(i)
                        i = -1
                    End If
                Next

                Cursor.Current = Cursors.Default
                ' After a successful save, control passes to the same handler the Cancel button
                ' uses.
                cmdCancel_Click(Nothing, Nothing)
            Catch ex As Exception
                AdvMessageBox.Show(New Exception("Failed to save view data", ex))
                Cursor.Current = Cursors.Default
            End Try

        Catch ex As Exception
            Log.WriteLine(ex)
        End Try

    End Sub
    ''' <summary>
    ''' Returns False after showing the first failing rule's message, and True only if all pass.
    ''' Besides validating it sets three form fields: Interval, and autoScrollInterval and
    ''' groupScrollInterval, which become Nothing when their feature is off.
    ''' </summary>
    Private Function checks() As Boolean
        If txtViewName.Text.Trim = "" Then
            AdvMessageBox.Show(GlobalMessages.GetText(GlobalMessages.PromptMessages.ViewNameRequired), "Error", AdvMessageBoxIcon.Error)
            Return False
        End If
        If txtFontSize.Text.Trim = "" Then
            AdvMessageBox.Show(GlobalMessages.GetText(GlobalMessages.PromptMessages.FontSizeRequired), "Error", AdvMessageBoxIcon.Error)
            Return False
        Else
            Try
                ' Font size and repeat count must parse as integers of at least 1; "0", "-3" or
                ' "abc" all show the invalid message.
                Dim size As Integer = Integer.Parse(txtFontSize.Text)
                If size < 1 Then
                    AdvMessageBox.Show(GlobalMessages.GetText(GlobalMessages.PromptMessages.FontSizeInvalid), "Error", AdvMessageBoxIcon.Error)
                    Return False
                End If
            Catch ex As Exception
                Log.WriteLine(ex)
                AdvMessageBox.Show(GlobalMessages.GetText(GlobalMessages.PromptMessages.FontSizeInvalid), "Error", AdvMessageBoxIcon.Error)
                Return False
            End Try
        End If
        If txtRepeatColumnSet.Text.Trim = "" Then
            AdvMessageBox.Show(GlobalMessages.GetText(GlobalMessages.PromptMessages.RepeatColumnsRequired), "Error", AdvMessageBoxIcon.Error)
            Return False
        Else
            Try
                Dim size As Integer = Integer.Parse(txtRepeatColumnSet.Text)
                If size < 1 Then
                    AdvMessageBox.Show(GlobalMessages.GetText(GlobalMessages.PromptMessages.RepeatColumnsInvalid), "Error", AdvMessageBoxIcon.Error)
                    Return False
                End If
            Catch ex As Exception
                Log.WriteLine(ex)
                AdvMessageBox.Show(GlobalMessages.GetText(GlobalMessages.PromptMessages.RepeatColumnsInvalid), "Error", AdvMessageBoxIcon.Error)
                Return False
            End Try
        End If

        If txtInterval.Text.Trim = "" Then
            AdvMessageBox.Show(GlobalMessages.GetText(GlobalMessages.PromptMessages.RefreshTimeRequired), "Error", AdvMessageBoxIcon.Error)
            Return False
        Else
            Try
                ' The refresh interval must be greater than 1: "1" is rejected, "2" is accepted.
                ' Interval is assigned before the range test, so a rejected value is still left in
                ' the field.
                Interval = Integer.Parse(txtInterval.Text)
                If Interval <= 1 Then
                    AdvMessageBox.Show(GlobalMessages.GetText(GlobalMessages.PromptMessages.RefreshIntervalInvalid), "Error", AdvMessageBoxIcon.Error)
                    Return False
                End If
            Catch ex As Exception
                Log.WriteLine(ex)
                AdvMessageBox.Show(GlobalMessages.GetText(GlobalMessages.PromptMessages.RefreshIntervalInvalid), "Error", AdvMessageBoxIcon.Error)
                Return False
            End Try
        End If
        ' Auto-scroll and group-scroll intervals are required only when their checkbox is ticked,
        ' and must be positive integers; TryParse reports bad text without throwing.
        If chkAutoScroll.Checked = True Then
            Dim t As Integer = 0
            If String.IsNullOrEmpty(txtAutoScrollInterval.Text.Trim) Then
                AdvMessageBox.Show(GlobalMessages.GetText(GlobalMessages.PromptMessages.AutoScrollTimeRequired), "Error", AdvMessageBoxIcon.Error)
                Return False
            ElseIf Not Int32.TryParse(txtAutoScrollInterval.Text, t) Then
                AdvMessageBox.Show(GlobalMessages.GetText(GlobalMessages.PromptMessages.AutoScrollTimeInvalid), "Error", AdvMessageBoxIcon.Error)
                Return False
            ElseIf t <= 0 Then
                AdvMessageBox.Show(GlobalMessages.GetText(GlobalMessages.PromptMessages.AutoScrollTimeInvalid), "Error", AdvMessageBoxIcon.Error)
                Return False
            Else
                autoScrollInterval = New Nullable(Of Integer)(t)
            End If
        Else
            autoScrollInterval = Nothing
        End If

        If chkGrouping.Checked Then
            Dim t As Integer = 0
            If String.IsNullOrEmpty(txtGroupScrollInterval.Text.Trim) Then
                AdvMessageBox.Show(GlobalMessages.GetText(GlobalMessages.PromptMessages.GroupScrollTimeRequired), "Error", AdvMessageBoxIcon.Error)
                Return False
            ElseIf Not Int32.TryParse(txtGroupScrollInterval.Text, t) Then
                AdvMessageBox.Show(GlobalMessages.GetText(GlobalMessages.PromptMessages.GroupScrollTimeInvalid), "Error", AdvMessageBoxIcon.Error)
                Return False
            ElseIf t <= 0 Then
                AdvMessageBox.Show(GlobalMessages.GetText(GlobalMessages.PromptMessages.GroupScrollTimeInvalid), "Error", AdvMessageBoxIcon.Error)
                Return False
            Else
                groupScrollInterval = New Nullable(Of Integer)(t)
            End If
        Else
            groupScrollInterval = Nothing
        End If

        If rdoHTMLBoard.Checked AndAlso lstHTMLBoards.CheckedItems.Count = 0 Then
            AdvMessageBox.Show("Please select an HTML board.", "Error", AdvMessageBoxIcon.Error)
            Return False
        End If

        Return True

    End Function

    ''' <summary>
    ''' Gives a column's position counting only visible columns. Example: display indexes 0
    ''' (hidden), 1 and 2 (both visible); the column at display index 2 gets 1, because only the
    ''' visible column at index 1 comes before it.
    ''' </summary>
    Private Function VisibleDisplayIndex(col As DataGridViewColumn) As Integer
        Dim idx As Integer = 0
        For Each c As DataGridViewColumn In dgvColumns.Columns
            If c.Visible AndAlso c.DisplayIndex < col.DisplayIndex Then idx += 1
        Next
        Return idx
    End Function
#End Region
#Region "Events"

    ''' <summary>
    ''' Toggles a header-menu item and shows or hides the grid column with the same Name. The Name
    ''' must convert to an integer id; otherwise the conversion throws and the Catch logs it, after
    ''' the tick has already been toggled.
    ''' </summary>
    Private Sub cmsItem_Click(sender As Object, e As EventArgs)
        Try
            Dim colIdx As Integer = 0
            Dim cms As MenuItem
            cms = CType(sender, MenuItem)
            cms.Checked = Not cms.Checked

            colIdx = Convert.ToInt32(cms.Name)
            If dgvColumns.Columns(cms.Name) IsNot Nothing Then
                dgvColumns.Columns(cms.Name).Visible = cms.Checked
                RearrangeCheckBoxes(cms.Name, cms.Checked)
            End If

            ' Only positive ids are tracked, and the Contains checks keep listOfVisibleColumnSys
            ' free of duplicates.
            If colIdx > 0 Then
                If cms.Checked AndAlso Not listOfVisibleColumnSys.Contains(colIdx) Then
                    listOfVisibleColumnSys.Add(colIdx)
                ElseIf (Not cms.Checked) AndAlso listOfVisibleColumnSys.Contains(colIdx) Then
                    listOfVisibleColumnSys.Remove(colIdx)
                End If
            End If
            ReloadColumnHeaders()
            ' Recomputes the total-width label; that handler reads neither argument, so Nothing is
            ' passed.
            dgvColumns_MouseMove(Nothing, Nothing)
        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Opens the on-screen keyboard only when none is open, since Main.KeyboardForm is shared; it
    ''' is alphanumeric here and numeric for the number fields below, and limited to the box's
    ''' MaxLength.
    ''' </summary>
    Private Sub txtViewName_MouseClick(sender As Object, e As MouseEventArgs) Handles txtViewName.MouseClick
        Try
            If Main.KeyboardForm Is Nothing Then
                Main.KeyboardForm = New frmKeyBoard
                Main.KeyboardForm.ShowKeyboard(sender, txtViewName.MaxLength, False, False, HelperLibrary.Keyboard.KeyboardControl.KeyboardTypes.AlphaNumeric, GlobalMessages.Backgrounds.None)
            End If
        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub
    Private Sub txtFontSize_MouseClick(sender As Object, e As MouseEventArgs) Handles txtFontSize.MouseClick
        Try
            If Main.KeyboardForm Is Nothing Then
                Main.KeyboardForm = New frmKeyBoard
                Main.KeyboardForm.ShowKeyboard(sender, txtFontSize.MaxLength, False, False, HelperLibrary.Keyboard.KeyboardControl.KeyboardTypes.Numeric, GlobalMessages.Backgrounds.None)
            End If
        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub
    Private Sub txtRepeatColumnSet_MouseClick(sender As Object, e As MouseEventArgs)
        Try
            If Main.KeyboardForm Is Nothing Then
                Main.KeyboardForm = New frmKeyBoard
                Main.KeyboardForm.ShowKeyboard(sender, txtRepeatColumnSet.MaxLength, False, False, HelperLibrary.Keyboard.KeyboardControl.KeyboardTypes.Numeric, GlobalMessages.Backgrounds.None)
            End If
        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub
    Private Sub txtInterval_MouseClick(sender As Object, e As MouseEventArgs)
        Try
            If Main.KeyboardForm Is Nothing Then
                Main.KeyboardForm = New frmKeyBoard
                Main.KeyboardForm.ShowKeyboard(sender, txtInterval.MaxLength, False, False, HelperLibrary.Keyboard.KeyboardControl.KeyboardTypes.Numeric, GlobalMessages.Backgrounds.None)
            End If
        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub
    Private Sub tabViewSettings_SelectedIndexChanged(sender As Object, e As EventArgs) Handles tabViewSettings.SelectedIndexChanged
        Try
            ' For a saved view (ViewId above 0), leaving the first tab calls RearrangeCheckBoxes
            ' with "-1".
            If tabViewSettings.SelectedIndex > 0 AndAlso ViewId <> 0 AndAlso ViewId > 0 Then
                RearrangeCheckBoxes("-1", False)
            End If
            Select Case tabViewSettings.SelectedIndex
                Case 1
                    ' The "all" boxes are ticked when every item is checked; an empty list also
                    ' counts, since 0 equals 0.
                    If lstStatuses.CheckedItems.Count = lstStatuses.Items.Count Then
                        chkAllStatuses.Checked = True
                    End If
                    If lstGroups.CheckedItems.Count = lstGroups.Items.Count Then
                        chkAllGroups.Checked = True
                    End If
                    ' Removing each handler before adding it again leaves exactly one
                    ' subscription, however often this tab is selected.
                    RemoveHandler lstGroups.ItemCheck, AddressOf lstGroups_ItemCheck
                    RemoveHandler lstStatuses.ItemCheck, AddressOf lstStatuses_ItemCheck

                    AddHandler lstGroups.ItemCheck, AddressOf lstGroups_ItemCheck
                    AddHandler lstStatuses.ItemCheck, AddressOf lstStatuses_ItemCheck

                    RemoveHandler chkAllGroups.CheckedChanged, AddressOf chkAllGroups_CheckedChanged
                    AddHandler chkAllGroups.CheckedChanged, AddressOf chkAllGroups_CheckedChanged
                    RemoveHandler chkAllStatuses.CheckedChanged, AddressOf chkAllStatuses_CheckedChanged
                    AddHandler chkAllStatuses.CheckedChanged, AddressOf chkAllStatuses_CheckedChanged
                Case 4
                    AdjustGrid(dgvColumnHeaders)
                Case 5
                    AdjustGrid(dgvGroupByHeaders)

            End Select

        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub
    Private Sub dgvColumns_MouseUp(sender As Object, e As MouseEventArgs)
        Try

            ' A right click on a column header opens the column menu. When every column is hidden
            ' there is no header to click, so a right click anywhere on the grid opens it instead.
            If dgvColumns.HitTest(e.X, e.Y).Type = DataGridViewHitTestType.ColumnHeader AndAlso e.Button = MouseButtons.Right Then
                cmsGridHeader.Show(dgvColumns, New Point(e.X, e.Y))
            ElseIf e.Button = MouseButtons.Right Then
                Dim intColCnt As Integer = 0
                For iCol As Integer = 0 To dgvColumns.Columns.Count - 1
                    If dgvColumns.Columns(iCol).Visible Then
                        intColCnt = intColCnt + 1
                        Exit For
                    End If
                Next
                If intColCnt = 0 Then
                    cmsGridHeader.Show(dgvColumns, New Point(e.X, e.Y))
                End If
            End If
        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub
    ''' <summary>
    ''' Shows the sum of visible column widths times the repeat count. Example: visible widths 100,
    ''' 150 and 50 with a repeat count of 2 give 600 px. If the repeat text is not an integer, the
    ''' error is logged and the unmultiplied sum is shown.
    ''' </summary>
    Private Sub dgvColumns_MouseMove(sender As Object, e As MouseEventArgs)
        Try
            Dim totalWidth As Integer = 0
            For i As Integer = 0 To dgvColumns.Columns.Count - 1
                If dgvColumns.Columns(i).Visible Then
                    totalWidth = totalWidth + dgvColumns.Columns(i).Width
                End If
            Next
            Dim repeats As Integer = 1
            Try
                repeats = Integer.Parse(txtRepeatColumnSet.Text)
                totalWidth = totalWidth * repeats
            Catch ex As Exception
                Log.WriteLine(ex)
            End Try
            lblTotalViewWidth.Text = "Total View Width: " & totalWidth & " px"
        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub
#End Region


End Class
