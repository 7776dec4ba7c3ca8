Imports HelperLibrary
Imports DAEIOBoard.BasicData

''' <summary>
''' The load of the view editor: Load starts bwLoadView, whose completion fills the form for a new
''' view or from the stored one (dsView, dsViewColumns), and the columns grid dgvColumns with one
''' column per custom column (Name = CustomColumnSys), as cmdSave_Click reads them back.
''' </summary>
Partial Public Class frmAddEditView

    Private Sub frmAddEditView_Load(sender As Object, e As EventArgs) Handles Me.Load
        Try
            viewLoader.BringToFront()
            UseWaitCursor = True
            AddHandler chkAllStatuses.CheckedChanged, AddressOf chkAllStatuses_CheckedChanged
            AddHandler chkAllGroups.CheckedChanged, AddressOf chkAllGroups_CheckedChanged
            AddHandler lstStatuses.ItemCheck, AddressOf lstStatuses_ItemCheck
            AddHandler lstGroups.ItemCheck, AddressOf lstGroups_ItemCheck
            AddHandler lstHTMLBoards.ItemCheck, AddressOf lstHTMLBoards_ItemCheck
            AddHandler btnHTMLDesigner.Click, AddressOf btnHTMLDesigner_Click
            AddHandler btnHTMLResources.Click, AddressOf btnHTMLResources_Click
            AddHandler txtRepeatColumnSet.TextChanged, AddressOf txtRepeatColumnSet_TextChanged
            AddHandler txtRepeatColumnSet.MouseClick, AddressOf txtRepeatColumnSet_MouseClick
            AddHandler txtInterval.MouseClick, AddressOf txtInterval_MouseClick
            AddHandler dgvColumns.MouseUp, AddressOf dgvColumns_MouseUp
            AddHandler dgvColumnHeaders.CellClick, AddressOf dgv_CellClick
            AddHandler dgvGroupByHeaders.CellClick, AddressOf dgvGroupByHeaders_CellClick
            AddHandler dgvGroupByHeaders.CellFormatting, AddressOf dgvGroupByHeaders_CellFormatting
            globalClass.FillLocationCombo(cobLocation, "", True)
            globalClass.FillLocationCombo(cobStatusLocation, "", True)
            bwLoadView.RunWorkerAsync()
        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub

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
            If bwLoadView.IsBusy Then bwLoadView.CancelAsync()
            If AdminForm Is Nothing OrElse AdminForm.IsDisposed Then AdminForm = New frmAdmin()
            AdminForm.Show()
            AdminForm.LoadViewsTabForServerChange()
            AdminForm.SelectTabPage(frmAdmin.AdminTabPages.Views)
            Me.Close()
            AddEditView = Nothing
        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub

    Private Sub panelColor_Click(sender As Object, e As EventArgs) Handles panelColor.Click
        Using dlg As New ColorDialog
            dlg.Color = panelColor.BackColor
            If dlg.ShowDialog(Me) = DialogResult.OK Then panelColor.BackColor = dlg.Color
        End Using
    End Sub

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
        Interval = 1
        panelColor.BackColor = Color.White
        If cobLocation.Items.Count > 0 Then cobLocation.SelectedIndex = 0
        If cobStatusLocation.Items.Count > 0 Then cobStatusLocation.SelectedIndex = 0
        rdoStandardBoard.Checked = True
        rbDisplayUsers.Checked = True
        LoadColumnsGridForNewView()
        globalClass.FillCustomColumnsCombo(cobColumns, "", False, rbDisplayGuests.Checked, customColumnsList, dataTypeFormatList)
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
        If color.Length = 6 Then panelColor.BackColor = Drawing.Color.FromArgb(Convert.ToInt32(color.Substring(0, 2), 16), Convert.ToInt32(color.Substring(2, 2), 16), Convert.ToInt32(color.Substring(4, 2), 16))
        SelectLocation(cobLocation, ViewValue("FilterLocationSys"))
        SelectLocation(cobStatusLocation, ViewValue("FilterStatusLocationSys"))
        chkShowColumnsHeader.Checked = Convert.ToBoolean(If(ViewValue("ShowColumnHeaders"), True))
        chkShowRefreshingIn.Checked = Convert.ToBoolean(If(ViewValue("ShowRefreshingIn"), False))
        chkAutoScroll.Checked = Convert.ToBoolean(If(ViewValue("AutoScroll"), False))
        txtAutoScrollInterval.Text = Convert.ToString(ViewValue("AutoScrollInterval"))
        chkGrouping.Checked = Convert.ToBoolean(If(ViewValue("Grouping"), False))
        txtGroupScrollInterval.Text = Convert.ToString(ViewValue("GroupScrollInterval"))
        chkHideEmptyGroups.Checked = Not Convert.ToBoolean(If(ViewValue("ShowEmptyGroups"), True))
        Select Case Convert.ToInt32(If(ViewValue("SubGroupByType"), 1))
            Case 2 : rbtnPerPage.Checked = True
            Case 3 : rbtnSideBySide.Checked = True
            Case Else : rbtnHeader.Checked = True
        End Select
        Dim displayGuests As Boolean = Convert.ToBoolean(If(ViewValue("DisplayGuests"), False))
        Dim displayUsers As Boolean = Convert.ToBoolean(If(ViewValue("DisplayUsers"), True))
        If Convert.ToBoolean(If(ViewValue("DisplayResources"), False)) Then
            rbDisplayResources.Checked = True
        ElseIf displayGuests AndAlso displayUsers Then
            rbDisplayBoth.Checked = True
        ElseIf displayGuests Then
            rbDisplayGuests.Checked = True
        Else
            rbDisplayUsers.Checked = True
        End If
        currentDisplayType = If(rbDisplayGuests.Checked, "rbDisplayGuests", "rbDisplayUsers")
        If Convert.ToInt32(If(ViewValue("BoardType"), 0)) = 1 Then rdoHTMLBoard.Checked = True Else rdoStandardBoard.Checked = True
        activeBoard = Convert.ToInt32(If(ViewValue("HTMLStatusBoardSys"), -1))
        LoadColumnsGridForNewView()
        LoadColumnsGridForEditView()
        globalClass.FillCustomColumnsCombo(cobColumns, Convert.ToString(ViewValue("ColorReferenceSys")), False, rbDisplayGuests.Checked, customColumnsList, dataTypeFormatList)
        HandleControls()
    End Sub

    Private Sub SelectLocation(ByVal combo As ComboBox, ByVal locationSys As Object)
        If combo.Items.Count > 0 Then combo.SelectedIndex = 0
        If locationSys Is Nothing Then Return
        For Each item As Object In combo.Items
            If Convert.ToString(CType(item, Location).LocationSys) = Convert.ToString(locationSys) Then combo.SelectedItem = item
        Next
    End Sub

    ''' <summary>
    ''' One hidden grid column, one context menu item and one status-color check box per custom
    ''' column that the chosen people (users or visitors) have; the header texts go to
    ''' dgvColumnHeaders, where the Custom column can be edited.
    ''' </summary>
    Private Sub LoadColumnsGridForNewView()
        dgvColumns.Columns.Clear()
        cmsGridHeader.MenuItems.Clear()
        panelUseStatusColor.Controls.Clear()
        Dim headers As New DataTable
        headers.Columns.Add("CustomColumnSys")
        headers.Columns.Add("Column")
        headers.Columns.Add("Custom")
        For Each cc As BDCustomColumns In customColumnsList
            If rbDisplayGuests.Checked AndAlso Not cc.GuestsOnly Then Continue For
            Dim column As New DataGridViewTextBoxColumn With {.Name = cc.CustomColumnSys.ToString, .HeaderText = cc.ToString, .Visible = False}
            dgvColumns.Columns.Add(column)
            Dim item As New MenuItem(cc.ToString, AddressOf cmsItem_Click) With {.Name = cc.CustomColumnSys.ToString}
            cmsGridHeader.MenuItems.Add(item)
            panelUseStatusColor.Controls.Add(New CheckBox With {.Name = column.Name, .Text = cc.ToString, .Visible = False, .AutoSize = True})
            headers.Rows.Add(column.Name, cc.ToString, "")
        Next
        dgvColumnHeaders.DataSource = headers
    End Sub

    Private Sub LoadColumnsGridForEditView()
        If dsViewColumns Is Nothing OrElse dsViewColumns.Tables.Count = 0 Then Return
        Dim headers As DataTable = CType(dgvColumnHeaders.DataSource, DataTable)
        For Each row As DataRow In dsViewColumns.Tables(0).Rows
            Dim name As String = Convert.ToString(row("CustomColumnSys"))
            If Not dgvColumns.Columns.Contains(name) Then Continue For
            Dim column As DataGridViewColumn = dgvColumns.Columns(name)
            column.Visible = True
            If row.Table.Columns.Contains("ColumnWidth") AndAlso Not IsDBNull(row("ColumnWidth")) Then column.Width = Convert.ToInt32(row("ColumnWidth"))
            If row.Table.Columns.Contains("ColumnDisplayOrder") AndAlso Not IsDBNull(row("ColumnDisplayOrder")) Then column.DisplayIndex = Math.Min(Convert.ToInt32(row("ColumnDisplayOrder")), dgvColumns.Columns.Count - 1)
            For Each item As MenuItem In cmsGridHeader.MenuItems
                If item.Name = name Then item.Checked = True
            Next
            Dim useStatusColor As Integer = panelUseStatusColor.Controls.IndexOfKey(name)
            If useStatusColor >= 0 Then
                panelUseStatusColor.Controls(useStatusColor).Visible = True
                If row.Table.Columns.Contains("UseStatusColor") AndAlso Not IsDBNull(row("UseStatusColor")) Then CType(panelUseStatusColor.Controls(useStatusColor), CheckBox).Checked = Convert.ToBoolean(row("UseStatusColor"))
            End If
            If headers IsNot Nothing AndAlso row.Table.Columns.Contains("CustomDisplayName") Then
                For Each header As DataRow In headers.Rows
                    If Convert.ToString(header("CustomColumnSys")) = name Then header("Custom") = Convert.ToString(row("CustomDisplayName"))
                Next
            End If
        Next
    End Sub

End Class
