' Handles saving for the add/edit view form and the form's supporting UI events. cmdSave_Click
' first calls checks, which validates the text fields and also stores Interval, autoScrollInterval
' and groupScrollInterval for the save to pass on. It then inserts or updates the view row through
' Main.daBoard, and builds one script of stored-procedure calls that deletes and re-creates the
' view's filters, custom columns and group-by headers, sent in a single LoadSQLFromWeb call.
' dgvColumns is the source for column settings: cmsItem_Click toggles its columns from the header
' menu, and dgvColumns_MouseMove recomputes the total width label from it. The text-box click
' handlers open the shared on-screen keyboard, and the tab handler re-wires the filter list
' handlers and sizes the header grids.
Imports System.Collections.Generic
Imports System.Linq
Imports DAEIOBoard
Imports DAEIOBoard.BasicData
Imports HelperLibrary
Imports RelayFormApp

Partial Public Class frmAddEditView
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Saves the view when the inputs pass checks and at least one grid column is visible. The wait
    ''' cursor is set first, so every early return restores the default cursor. The outer Try only
    ''' logs, while the inner Try shows save failures to the user.
    ''' </summary>
    Private Sub cmdSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSave.Click
        Try
            Me.Cursor = System.Windows.Forms.Cursors.WaitCursor
            ' checks also fills Interval and the two scroll-interval fields used below, so it must
            ' run before the insert or update.
            If Not checks() Then
                Me.Cursor = System.Windows.Forms.Cursors.Default
                Return
            End If

            ' A view with every column hidden is refused; the loop stops at the first visible
            ' column it finds.
            Dim bHaveVisibleColumn As Boolean = False
            For i As Integer = 0 To dgvColumns.ColumnCount - 1
                If dgvColumns.Columns.Item(i).Visible Then
                    bHaveVisibleColumn = True
                    Exit For
                End If
            Next

            If bHaveVisibleColumn = False Then
                RelayFormApp.AdvMessageBox.Show(GlobalMessages.GetText(GlobalMessages.PromptMessages.CannotSaveWithoutColumns), "Error", HelperLibrary.AdvMessageBoxIcon.Exclamation)
                Me.Cursor = System.Windows.Forms.Cursors.Default
                Return
            End If

            Dim strName As String = txtViewName.Text.Trim
            Dim organizationSys As Integer = Main.g_OrganizationSys
            ' 14 is the fallback font size. checks has already rejected blank, non-numeric or
            ' below-1 values, so the catch is a second guard.
            Dim fontSize As Integer = 14
            If txtFontSize.Text.Trim <> "" Then
                Try
                    fontSize = Integer.Parse(Me.txtFontSize.Text)
                Catch ex As Exception
                    Main.Log.WriteLine(ex)
                    fontSize = 14
                End Try
            End If
            Dim headerColor As String = ""

            ' Builds a six-digit RRGGBB hex string from the panel's back colour, padding
            ' single-digit channels with a leading zero: a channel of 10 gives "A", padded to
            ' "0A", and white gives "FFFFFF".
            Dim colorR = ""
            Dim colorG = ""
            Dim colorB = ""
            colorR = Hex(panelColor.BackColor.R.ToString())
            If colorR.Length = 1 Then
                colorR = 0 & colorR
            End If
            colorG = Hex(panelColor.BackColor.G.ToString())
            If colorG.Length = 1 Then
                colorG = 0 & colorG
            End If
            colorB = Hex(panelColor.BackColor.B.ToString())
            If colorB.Length = 1 Then
                colorB = 0 & colorB
            End If

            headerColor = headerColor & colorR
            headerColor = headerColor & colorG
            headerColor = headerColor & colorB

            ' Defaults to one repeat of the column set; dgvColumns_MouseMove multiplies the total
            ' width by this same value.
            Dim repeatColumns As Integer = 1
            If txtRepeatColumnSet.Text IsNot "" Then
                Try
                    repeatColumns = Integer.Parse(txtRepeatColumnSet.Text.Trim)
                Catch ex As Exception
                    Main.Log.WriteLine(ex)
                    repeatColumns = 1
                End Try
            End If

            Dim locationSys As Integer = -1

            ' The board location comes from the Location object selected in cobLocation, and its
            ' LocationSys is parsed to an integer.
            locationSys = Integer.Parse(DirectCast(cobLocation.SelectedItem, Location).LocationSys)

            ' Both grouping values stay Nothing when grouping is off, and are passed on as
            ' Nothing.
            Dim groupByTypeSys As Nullable(Of Integer) = Nothing
            Dim subGroupByType As Nullable(Of Integer) = Nothing

            ' With grouping on, the group type comes from the combo's selected tag, and the layout
            ' radio maps to 1 for header, 2 for per page and 3 for side by side; if none of the
            ' three is checked, subGroupByType stays Nothing.
            If chkGrouping.Checked Then
                'groupby type sys
                groupByTypeSys = Integer.Parse(cobGroupBy.SelectedItemTag)
                'subgrouptype sys
                If rbtnHeader.Checked Then
                    subGroupByType = 1
                ElseIf rbtnPerPage.Checked Then
                    subGroupByType = 2
                ElseIf rbtnSideBySide.Checked Then
                    subGroupByType = 3
                End If
            End If

            Dim locationStaffStatusSys As Integer = -1
            Dim objLocationStaffStatus As Location = cobStatusLocation.SelectedItem
            Dim dsView = New DataSet()
            ' colorReferenceSys is set only when a custom column is selected and its
            ' CustomColumnSys is zero or above; no selection or a negative sys leaves it Nothing.
            Dim objCC As BDCustomColumns = DirectCast(cobColumns.SelectedItem, BDCustomColumns)
            Dim colorReferenceSys As Nullable(Of Integer) = Nothing

            If Not objCC Is Nothing Then
                If objCC.CustomColumnSys > -1 Then
                    colorReferenceSys = objCC.CustomColumnSys
                End If
            End If

            locationStaffStatusSys = Integer.Parse(objLocationStaffStatus.LocationSys)

            Try
                ' The guests or users radio sets one flag and the both radio sets the two; with
                ' the resources radio neither flag is set, and the resources choice is passed as
                ' the last argument instead.
                Dim bShowGuests As Boolean = rbDisplayGuests.Checked
                Dim bShowEmployees As Boolean = rbDisplayUsers.Checked

                If rbDisplayBoth.Checked Then
                    bShowGuests = True
                    bShowEmployees = True
                End If

                ' ViewId 0 or -1 marks a new view, so Views_Insert is used and the new id is read
                ' from the first cell of the first returned row; any other id is updated in place.
                If ViewId = 0 OrElse ViewId = -1 Then
                    ' Board type is Standard or HTML by radio. The HTML board id is the tag of the
                    ' first checked board, which checks guarantees exists when HTML is chosen, and
                    ' -1 otherwise. Empty groups are shown when chkHideEmptyGroups is unchecked.
                    dsView = Main.daBoard.Views_Insert(Nothing, strName, organizationSys, Nothing, fontSize, headerColor,
                                            repeatColumns, Nothing, Interval, locationSys, -1, chkShowColumnsHeader.Checked,
                                            chkShowRefreshingIn.Checked, bShowGuests, bShowEmployees,
                                            locationStaffStatusSys, -1, colorReferenceSys,
                                            chkAutoScroll.Checked, autoScrollInterval, chkGrouping.Checked,
                                            subGroupByType, groupByTypeSys, groupScrollInterval,
                                            Not chkHideEmptyGroups.Checked, CType(If(rdoStandardBoard.Checked, EBoard.BoardTypes.Standard, EBoard.BoardTypes.HTML), Nullable(Of Integer)),
                                            CType(If(rdoHTMLBoard.Checked, lstHTMLBoards.CheckedItems(0).Tag, -1), Nullable(Of Integer)),
                                            rbDisplayResources.Checked)
                    If Not dsView Is Nothing AndAlso dsView.Tables.Count > 0 Then
                        ViewId = Integer.Parse(dsView.Tables(0).Rows(0).Item(0).ToString())
                    Else

                        ' When the insert returned nothing and the data layer recorded a load
                        ' error, that error is shown as the inner exception and then cleared, so a
                        ' later save does not report it again.
                        If Main.o.DataAccess.exFromLoadSQL IsNot Nothing Then
                            RelayFormApp.AdvMessageBox.Show(New Exception("Failed to save view data", Main.o.DataAccess.exFromLoadSQL))
                            Main.o.DataAccess.exFromLoadSQL = Nothing
                            Me.Cursor = System.Windows.Forms.Cursors.Default
                            Return
                        End If
                    End If
                    ' Covers an empty insert result with no recorded error; without a ViewId, the
                    ' child rows written below would have no view to belong to.
                    If dsView Is Nothing OrElse dsView.Tables.Count = 0 Then
                        RelayFormApp.AdvMessageBox.Show(New Exception("Failed to save view data"))
                        Me.Cursor = System.Windows.Forms.Cursors.Default
                        Return
                    End If
                Else
                    ' The update's returned DataSet is not inspected; failures here surface only
                    ' as exceptions caught by the inner handler.
                    dsView = Main.daBoard.Views_Update(ViewId, strName, organizationSys, Nothing, fontSize, headerColor,
                                              repeatColumns, Nothing, Interval, locationSys, -1, chkShowColumnsHeader.Checked,
                                              chkShowRefreshingIn.Checked, bShowGuests, bShowEmployees,
                                              locationStaffStatusSys, -1, colorReferenceSys,
                                 chkAutoScroll.Checked, autoScrollInterval, chkGrouping.Checked, subGroupByType,
                                 groupByTypeSys, groupScrollInterval, Not chkHideEmptyGroups.Checked,
                                 CType(If(rdoStandardBoard.Checked, EBoard.BoardTypes.Standard, EBoard.BoardTypes.HTML), Nullable(Of Integer)),
                                 CType(If(rdoHTMLBoard.Checked, lstHTMLBoards.CheckedItems(0).Tag, -1), Nullable(Of Integer)),
                                 rbDisplayResources.Checked)
                End If
                ' Child rows are replaced, not merged: each set is deleted for the view and then
                ' re-inserted from the current UI. The whole script runs as one batch at the end,
                ' so items cleared in the UI no longer have rows after a save.
                Dim sbSQL As New System.Text.StringBuilder()

                sbSQL.AppendLine($"EXEC dbo.eb_DeleteViewFilters @ViewSys={Main.o.DataAccess.DBInNum(ViewId, False)} ")
                'add statuses
                For i As Integer = 0 To lstStatuses.Items.Count - 1
                    ' Each checked status writes one filter row of type Statuses, with the item's
                    ' Tag as the entity id; unchecked items write nothing, so the delete above
                    ' leaves them with no row.
                    If lstStatuses.Items.Item(i).Checked Then
                        sbSQL.AppendLine($"EXEC dbo.eb_InsertUpdateViewFilters @ViewSys= {Main.o.DataAccess.DBInNum(ViewId, False)}, @ViewFilterTypeSys= {Main.o.DataAccess.DBInNum(Integer.Parse(EBoard.EvalFilters.Statuses), False)}, @EntitySys= {Main.o.DataAccess.DBInNum(Convert.ToInt32(lstStatuses.Items.Item(i).Tag), False)} ")
                    End If
                Next

                'add groups
                For i As Integer = 0 To lstGroups.Items.Count - 1
                    ' Groups follow the same pattern, with the Groups filter type.
                    If lstGroups.Items.Item(i).Checked Then
                        sbSQL.AppendLine($"EXEC dbo.eb_InsertUpdateViewFilters @ViewSys= {Main.o.DataAccess.DBInNum(ViewId, False)}, @ViewFilterTypeSys= {Main.o.DataAccess.DBInNum(Integer.Parse(EBoard.EvalFilters.Groups), False)}, @EntitySys= {Main.o.DataAccess.DBInNum(Convert.ToInt32(lstGroups.Items.Item(i).Tag), False)}")
                    End If
                Next

                sbSQL.AppendLine($"EXEC dbo.eb_DeleteViewCustomColumns @ViewSys={Main.o.DataAccess.DBInNum(ViewId, False)} ")

                ' dgvColumnHeaders is bound to a DataTable whose CustomColumnSys and Custom
                ' columns supply optional display-name overrides.
                Dim dt As DataTable = dgvColumnHeaders.DataSource

                ' Removes hidden columns from dgvColumns before saving. A removal shifts later
                ' indices, so iCol is set to -1 and the Next step brings it back to 0 to rescan
                ' from the start. The loop bound was fixed when the loop began, so the Exit For
                ' ends it once the index passes the shrunken collection. Example: with A visible,
                ' B hidden and C visible, B is removed, the scan restarts, and A and C remain.
                For iCol As Integer = 0 To dgvColumns.Columns.Count - 1
                    If iCol >= dgvColumns.Columns.Count Then Exit For
                    If dgvColumns.Columns.Item(iCol).Visible Then Continue For
                    dgvColumns.Columns.RemoveAt(iCol)
                    iCol = -1
                Next

                ' Each remaining visible column becomes one custom-column row. Its Name is the
                ' CustomColumnSys, and its Width and DisplayIndex are saved as width and display
                ' order, so the user's drag order is kept.
                For iCol As Integer = 0 To dgvColumns.ColumnCount - 1
                    If dgvColumns.Columns.Item(iCol).Visible Then
                        bHaveVisibleColumn = True
                        Dim useStatusColor As Boolean = False
                        Dim customDisplayName As String = Nothing
                        ' The status-colour check box for a column is found by a control key equal
                        ' to the column name; if there is none, useStatusColor stays False.
                        Dim iCBStatus As Integer = panelUseStatusColor.Controls.IndexOfKey(dgvColumns.Columns.Item(iCol).Name)

                        If iCBStatus >= 0 Then
                            useStatusColor = DirectCast(panelUseStatusColor.Controls(iCBStatus), System.Windows.Forms.CheckBox).Checked
                        End If

                        ' The display name comes from the first header row whose CustomColumnSys
                        ' matches the column name; with no match it stays Nothing and is passed as
                        ' Nothing.
                        For Each dr As DataRow In dt.Rows
                            If dgvColumns.Columns.Item(iCol).Name = Convert.ToString(dr.Item("CustomColumnSys")) Then
                                customDisplayName = Convert.ToString(dr.Item("Custom")).Trim
                                Exit For
                            End If
                        Next

                        sbSQL.AppendLine($"EXEC dbo.eb_InsertUpdateViewCustomColumns @ViewSys= {Main.o.DataAccess.DBInNum(ViewId, False)}, @CustomColumnSys= {Main.o.DataAccess.DBInNum(dgvColumns.Columns.Item(iCol).Name, False)}, @ColumnWidth= {Main.o.DataAccess.DBInNum(dgvColumns.Columns.Item(iCol).Width, False)}, @ColumnDisplayOrder= {Main.o.DataAccess.DBInNum(dgvColumns.Columns.Item(iCol).DisplayIndex, False)}, @UseStatusColor= {Main.o.DataAccess.DBInNum(useStatusColor, False)}, @CustomDisplayName= {Main.o.DataAccess.DBIn(customDisplayName, False, False, False, False)}")
                    End If
                Next

                ' Group-by headers are deleted on every save but re-inserted only when the
                ' group-by headers tab is present, so a form without that tab ends up with no
                ' header rows for the view.
                sbSQL.AppendLine($"EXEC dbo.eb_DeleteViewGroupByHeaders @ViewSys={Main.o.DataAccess.DBInNum(ViewId, False)} ")

                If tabViewSettings.TabPages.Contains(tabGroupByHeaders) Then
                    Dim dtHeaders As DataTable = dgvGroupByHeaders.DataSource
                    For Each dr As DataRow In dtHeaders.Rows
                        Dim groupByHeaderColor_BackColor As Nullable(Of Integer) = Nothing
                        Dim groupByHeaderColor_ForeColor As Nullable(Of Integer) = Nothing

                        ' A blank colour cell leaves the value Nothing, and the IIf below then
                        ' passes the literal text NULL in place of a number.
                        If Convert.ToString(dr.Item("Back Color")).Trim <> "" Then
                            groupByHeaderColor_BackColor = Convert.ToInt32(dr.Item("Back Color"))
                        End If

                        If Convert.ToString(dr.Item("Fore Color")).Trim <> "" Then
                            groupByHeaderColor_ForeColor = Convert.ToInt32(dr.Item("Fore Color"))
                        End If

                        ' The group type is read from cobGroupBy for each header row, so every
                        ' header is saved under the currently selected grouping.
                        sbSQL.AppendLine($"EXEC dbo.eb_InsertUpdateViewGroupByHeaders @ViewSys= {Main.o.DataAccess.DBInNum(ViewId, False)}, @ViewGroupByTypeSys= {Main.o.DataAccess.DBInNum(Integer.Parse(cobGroupBy.SelectedItemTag), False)}, @EntitySys= {Main.o.DataAccess.DBInNum(dr.Item("EntitySys"), False)}, @CustomDisplayName= {Main.o.DataAccess.DBIn(Convert.ToString(dr.Item("Custom")).Trim, False, False, False, False)}, @BackColor= {Main.o.DataAccess.DBIn(IIf(groupByHeaderColor_BackColor.HasValue, groupByHeaderColor_BackColor, "NULL"), False, False, False, False)}, @ForeColor= {Main.o.DataAccess.DBIn(IIf(groupByHeaderColor_ForeColor.HasValue, groupByHeaderColor_ForeColor, "NULL"), False, False, False, False)}")
                    Next
                End If

                ' All the delete and insert calls go in one request, sent only after the view row
                ' exists so that ViewId is valid.
                Main.o.DataAccess.LoadSQLFromWeb(sbSQL.ToString())

                Me.Cursor = System.Windows.Forms.Cursors.Default
                ' On success the cancel handler is reused with no sender or event args, so it must
                ' not rely on them.
                cmdCancel_Click(Nothing, Nothing)

            Catch ex As Exception
                RelayFormApp.AdvMessageBox.Show(New Exception("Failed to save view data", ex))
                Me.Cursor = System.Windows.Forms.Cursors.Default
            End Try
        Catch ex As Exception
            Main.Log.WriteLine(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Validates the inputs in order and stops at the first failure, showing its message and
    ''' returning False. It does more than read: it leaves Interval, autoScrollInterval and
    ''' groupScrollInterval set for cmdSave_Click.
    ''' </summary>
    Private Function checks() As Boolean
        If txtViewName.Text.Trim = "" Then
            RelayFormApp.AdvMessageBox.Show(GlobalMessages.GetText(GlobalMessages.PromptMessages.ViewNameRequired), "Error", HelperLibrary.AdvMessageBoxIcon.Exclamation)

            Return False
        End If

        If txtFontSize.Text.Trim = "" Then
            RelayFormApp.AdvMessageBox.Show(GlobalMessages.GetText(GlobalMessages.PromptMessages.FontSizeRequired), "Error", HelperLibrary.AdvMessageBoxIcon.Exclamation)

            Return False
        Else
            Try
                ' Font size must parse to an integer of 1 or more; a non-numeric entry throws, is
                ' logged and is reported as invalid.
                Dim fsz = Integer.Parse(txtFontSize.Text)
                If fsz < 1 Then
                    RelayFormApp.AdvMessageBox.Show(GlobalMessages.GetText(GlobalMessages.PromptMessages.FontSizeInvalid), "Error", HelperLibrary.AdvMessageBoxIcon.Exclamation)

                    Return False
                End If
            Catch ex As Exception
                Main.Log.WriteLine(ex)
                RelayFormApp.AdvMessageBox.Show(GlobalMessages.GetText(GlobalMessages.PromptMessages.FontSizeInvalid), "Error", HelperLibrary.AdvMessageBoxIcon.Exclamation)

                Return False
            End Try
        End If

        If txtRepeatColumnSet.Text.Trim = "" Then
            RelayFormApp.AdvMessageBox.Show(GlobalMessages.GetText(GlobalMessages.PromptMessages.RepeatColumnsRequired), "Error", HelperLibrary.AdvMessageBoxIcon.Exclamation)

            Return False
        Else
            Try
                ' Repeat columns follow the same rule: an integer of at least 1.
                Dim rptCols As Integer = Integer.Parse(txtRepeatColumnSet.Text)
                If rptCols < 1 Then
                    RelayFormApp.AdvMessageBox.Show(GlobalMessages.GetText(GlobalMessages.PromptMessages.RepeatColumnsInvalid), "Error", HelperLibrary.AdvMessageBoxIcon.Exclamation)

                    Return False
                End If
            Catch ex As Exception
                Main.Log.WriteLine(ex)
                RelayFormApp.AdvMessageBox.Show(GlobalMessages.GetText(GlobalMessages.PromptMessages.RepeatColumnsInvalid), "Error", HelperLibrary.AdvMessageBoxIcon.Exclamation)

                Return False
            End Try
        End If

        If txtInterval.Text.Trim = "" Then
            RelayFormApp.AdvMessageBox.Show(GlobalMessages.GetText(GlobalMessages.PromptMessages.RefreshTimeRequired), "Error", HelperLibrary.AdvMessageBoxIcon.Exclamation)

            Return False
        Else
            Try
                ' Interval is stored in the field as soon as it is parsed and must exceed 1, so 2
                ' is the smallest refresh interval accepted. A rejected number still remains in
                ' the field.
                Interval = Integer.Parse(txtInterval.Text)
                If Interval <= 1 Then
                    RelayFormApp.AdvMessageBox.Show(GlobalMessages.GetText(GlobalMessages.PromptMessages.RefreshIntervalInvalid), "Error", HelperLibrary.AdvMessageBoxIcon.Exclamation)

                    Return False
                End If
            Catch ex As Exception
                Main.Log.WriteLine(ex)
                RelayFormApp.AdvMessageBox.Show(GlobalMessages.GetText(GlobalMessages.PromptMessages.RefreshIntervalInvalid), "Error", HelperLibrary.AdvMessageBoxIcon.Exclamation)

                Return False
            End Try
        End If

        ' With auto scroll on, the interval must be a whole number above 0 and is stored as a
        ' value. With it off, the field is reset to an empty Nullable, so the save passes no
        ' value.
        If chkAutoScroll.Checked Then
            Dim autoIntervalValue As Integer = 0

            If String.IsNullOrEmpty(txtAutoScrollInterval.Text.Trim) Then
                RelayFormApp.AdvMessageBox.Show(GlobalMessages.GetText(GlobalMessages.PromptMessages.AutoScrollTimeRequired), "Error", HelperLibrary.AdvMessageBoxIcon.Exclamation)

                Return False
            ElseIf Not Integer.TryParse(txtAutoScrollInterval.Text, autoIntervalValue) Then
                RelayFormApp.AdvMessageBox.Show(GlobalMessages.GetText(GlobalMessages.PromptMessages.AutoScrollTimeInvalid), "Error", HelperLibrary.AdvMessageBoxIcon.Exclamation)

                Return False
            ElseIf autoIntervalValue <= 0 Then
                RelayFormApp.AdvMessageBox.Show(GlobalMessages.GetText(GlobalMessages.PromptMessages.AutoScrollTimeInvalid), "Error", HelperLibrary.AdvMessageBoxIcon.Exclamation)

                Return False
            Else
                autoScrollInterval = New Nullable(Of Integer)(autoIntervalValue)
            End If
        Else
            autoScrollInterval = New Nullable(Of Integer)
        End If

        ' Group scroll follows the same rules, applied only when grouping is enabled.
        If chkGrouping.Checked Then
            Dim scrollIntervalValue As Integer = 0

            If String.IsNullOrEmpty(txtGroupScrollInterval.Text.Trim) Then
                RelayFormApp.AdvMessageBox.Show(GlobalMessages.GetText(GlobalMessages.PromptMessages.GroupScrollTimeRequired), "Error", HelperLibrary.AdvMessageBoxIcon.Exclamation)

                Return False
            ElseIf Not Integer.TryParse(txtGroupScrollInterval.Text, scrollIntervalValue) Then
                RelayFormApp.AdvMessageBox.Show(GlobalMessages.GetText(GlobalMessages.PromptMessages.GroupScrollTimeInvalid), "Error", HelperLibrary.AdvMessageBoxIcon.Exclamation)

                Return False
            ElseIf scrollIntervalValue <= 0 Then
                RelayFormApp.AdvMessageBox.Show(GlobalMessages.GetText(GlobalMessages.PromptMessages.GroupScrollTimeInvalid), "Error", HelperLibrary.AdvMessageBoxIcon.Exclamation)

                Return False
            Else
                groupScrollInterval = New Nullable(Of Integer)(scrollIntervalValue)
            End If
        Else
            groupScrollInterval = New Nullable(Of Integer)
        End If

        ' An HTML board needs at least one checked board in the list, because the save reads the
        ' tag of CheckedItems(0).
        If rdoHTMLBoard.Checked AndAlso lstHTMLBoards.CheckedItems.Count = 0 Then
            RelayFormApp.AdvMessageBox.Show("Please select an HTML board.", "Error", HelperLibrary.AdvMessageBoxIcon.Exclamation)
            Return False
        End If

        Return True
    End Function
    ''' <summary>
    ''' Context-menu handler for a column item, whose Name is the CustomColumnSys as text. It flips
    ''' the item's check, shows or hides the matching grid column, updates the visible-id list
    ''' without duplicates, then rebuilds the header grid and the width label. A non-numeric Name
    ''' fails the conversion after the check has flipped but before any grid change, and the error
    ''' is only logged.
    ''' </summary>
    Private Sub cmsItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            Dim iColumnSys As Integer = 0
            Dim obj As MenuItem = DirectCast(sender, MenuItem)
            obj.Checked = Not obj.Checked

            iColumnSys = Convert.ToInt32(obj.Name)

            If dgvColumns.Columns.Item(obj.Name) IsNot Nothing Then
                dgvColumns.Columns.Item(obj.Name).Visible = obj.Checked

                RearrangeCheckBoxes(obj.Name, obj.Checked)
            End If


            ' Ids of 0 or below are never added to or removed from listOfVisibleColumnSys.
            If iColumnSys > 0 Then

                'updates the arraylist for usrAdvGrid and onmousemove event
                'if checked columnsys is not in the arraylist, then we add it
                'if unchecked, remove it from the arraylist
                If obj.Checked AndAlso listOfVisibleColumnSys.Contains(iColumnSys) = False Then
                    listOfVisibleColumnSys.Add(iColumnSys)

                ElseIf obj.Checked = False AndAlso listOfVisibleColumnSys.Contains(iColumnSys) Then
                    listOfVisibleColumnSys.Remove(iColumnSys)
                End If
            End If

            ReloadColumnHeaders()

            ' The width handler ignores its arguments, so it is called with Nothing here just to
            ' refresh the total width label.
            dgvColumns_MouseMove(Nothing, Nothing)

        Catch ex As Exception
            Main.Log.WriteLine(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Opens the on-screen keyboard for this text box only when Main.KeyboardForm is empty, so one
    ''' shared keyboard is open at a time. The name box uses the alphanumeric layout and passes its
    ''' MaxLength on.
    ''' </summary>
    Private Sub txtViewName_MouseClick(sender As Object, e As MouseEventArgs) Handles txtViewName.MouseClick
        Try
            If Main.KeyboardForm Is Nothing Then
                Main.KeyboardForm = New frmKeyBoard()
                Main.KeyboardForm.ShowKeyboard(CType(sender, TextBox), Me.txtViewName.MaxLength, False, False, HelperLibrary.Keyboard.KeyboardControl.KeyboardTypes.AlphaNumeric, GlobalMessages.Backgrounds.None)
            End If
        Catch ex As Exception
            Main.Log.WriteLine(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Works like the name box handler, but uses the numeric layout and the font size box's
    ''' MaxLength.
    ''' </summary>
    Private Sub txtFontSize_MouseClick(sender As Object, e As MouseEventArgs)
        Try
            If Main.KeyboardForm Is Nothing Then
                Main.KeyboardForm = New frmKeyBoard()
                Main.KeyboardForm.ShowKeyboard(CType(sender, TextBox), Me.txtFontSize.MaxLength, False, False, HelperLibrary.Keyboard.KeyboardControl.KeyboardTypes.Numeric, GlobalMessages.Backgrounds.None)
            End If
        Catch ex As Exception
            Main.Log.WriteLine(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Numeric keyboard for the repeat count, limited by that box's MaxLength.
    ''' </summary>
    Private Sub txtRepeatColumnSet_MouseClick(sender As Object, e As MouseEventArgs)
        Try
            If Main.KeyboardForm Is Nothing Then
                Main.KeyboardForm = New frmKeyBoard()
                Main.KeyboardForm.ShowKeyboard(CType(sender, TextBox), Me.txtRepeatColumnSet.MaxLength, False, False, HelperLibrary.Keyboard.KeyboardControl.KeyboardTypes.Numeric, GlobalMessages.Backgrounds.None)
            End If
        Catch ex As Exception
            Main.Log.WriteLine(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Numeric keyboard for the refresh interval, limited by that box's MaxLength.
    ''' </summary>
    Private Sub txtInterval_MouseClick(sender As Object, e As MouseEventArgs)
        Try
            If Main.KeyboardForm Is Nothing Then
                Main.KeyboardForm = New frmKeyBoard()
                Main.KeyboardForm.ShowKeyboard(CType(sender, TextBox), Me.txtInterval.MaxLength, False, False, HelperLibrary.Keyboard.KeyboardControl.KeyboardTypes.Numeric, GlobalMessages.Backgrounds.None)
            End If
        Catch ex As Exception
            Main.Log.WriteLine(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Leaving the first tab for an existing view (ViewId above 0) calls RearrangeCheckBoxes with
    ''' "-1" and False. On tab 1 the all-statuses and all-groups boxes are ticked when every item is
    ''' checked, and each handler is removed before it is added, so it stays attached once however
    ''' often the tab is shown. Tabs 4 and 5 resize the column-header and group-by-header grids.
    ''' </summary>
    Private Sub tabViewSettings_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles tabViewSettings.SelectedIndexChanged
        Try
            If tabViewSettings.SelectedIndex > 0 AndAlso ViewId <> 0 AndAlso ViewId > 0 Then RearrangeCheckBoxes("-1", False)

            Select Case tabViewSettings.SelectedIndex
                Case 1
                    If lstStatuses.CheckedItems.Count = lstStatuses.Items.Count Then
                        chkAllStatuses.Checked = True
                    End If
                    If lstGroups.CheckedItems.Count = lstGroups.Items.Count Then
                        chkAllGroups.Checked = True
                    End If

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
            Main.Log.WriteLine(ex)
        End Try
    End Sub

    ''' <summary>
    ''' A right-click on a column header always opens the column menu. A right-click elsewhere opens
    ''' it only when no column is visible, so hidden columns can still be restored. The counter
    ''' stops at 1, so it only tells whether any column is visible.
    ''' </summary>
    Private Sub dgvColumns_MouseUp(sender As System.Object, e As System.Windows.Forms.MouseEventArgs)
        Try
            If dgvColumns.HitTest(e.X, e.Y).Type = System.Windows.Forms.DataGridViewHitTestType.ColumnHeader AndAlso
                e.Button = Windows.Forms.MouseButtons.Right Then
                cmsGridHeader.Show(dgvColumns, New System.Drawing.Point(e.X, e.Y))
            ElseIf e.Button = Windows.Forms.MouseButtons.Right Then
                Dim selectedColumnCount As Integer = 0

                For i As Integer = 0 To dgvColumns.Columns.Count - 1
                    If dgvColumns.Columns(i).Visible Then
                        selectedColumnCount += 1
                        Exit For
                    End If
                Next

                If selectedColumnCount = 0 Then cmsGridHeader.Show(dgvColumns, New System.Drawing.Point(e.X, e.Y))
            End If
        Catch ex As Exception
            Main.Log.WriteLine(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Total view width is the sum of the visible column widths times the repeat count: widths 100
    ''' and 150 with a repeat of 2 give 500 px. If the repeat text is not a number, the parse error
    ''' is logged and the unmultiplied sum is shown.
    ''' </summary>
    Private Sub dgvColumns_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        Try
            Dim totalViewWidth As Integer = 0

            For iCol As Integer = 0 To dgvColumns.Columns.Count - 1
                If dgvColumns.Columns(iCol).Visible Then
                    totalViewWidth = totalViewWidth + dgvColumns.Columns(iCol).Width
                End If
            Next

            Dim repeatColumns As Integer = 1

            Try
                repeatColumns = Integer.Parse(txtRepeatColumnSet.Text)
                totalViewWidth *= repeatColumns
            Catch ex As Exception
                Main.Log.WriteLine(ex)
            End Try

            lblTotalViewWidth.Text = "Total View Width: " & totalViewWidth & " px"
        Catch ex As Exception
            Main.Log.WriteLine(ex)
        End Try
    End Sub
End Class
