Imports HelperLibrary

''' <summary>
''' Adds or edits one returning button, the buttons frmStatusDetail shows to set when a person will
''' be back: after an amount of time (AmountOfTime, UnitOfTime), at an hour (AtHour), unknown
''' (IsUnknown) or chosen by the user (IsCustom). Saving inserts or updates it on the server and
''' reopens the admin screen's returning buttons tab.
''' </summary>
Public Class frmDefineReturningButtons
    ''' <summary>
    ''' Both Load and cmdSave_Click read this field with the same rule, so a value of 0 or -1 opens
    ''' a blank form and also saves through eb_ReturningButtons_Insert, while any other value edits
    ''' and saves through eb_ReturningButtons_Update.
    ''' </summary>
    Public ReturningButtonSys As Integer
    ''' <summary>
    ''' Starts at 1 and is replaced by the stored order in EditMode or by the button count plus one
    ''' when inserting.
    ''' </summary>
    Private DisplayOrder As Integer = 1

    ''' <summary>
    ''' The captions are applied again each time the form is activated, not only once at Load. An
    ''' error here is only logged, and the buttons keep their current text.
    ''' </summary>
    Private Sub frmDefineReturningButtons_Activated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Activated
        Try
            cmdCancel.Text = GlobalMessages.GetText(GlobalMessages.ButtonMessages.Cancel)
            cmdSave.Text = GlobalMessages.GetText(GlobalMessages.ButtonMessages.Save)
            lblCaption.Text = GlobalMessages.GetText(GlobalMessages.LabelMessages.Caption)
        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub

    Private Sub frmDefineReturningButtons_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Try
            lblError.Text = ""
            ' The hour list must be filled before NewMode or EditMode runs. NewMode selects index
            ' 12 and EditMode selects an hour by its text, and setting an index on an empty list
            ' throws.
            cobAtHour.Items.Clear()
            ' Each item's index equals its hour, so index 12 holds "12" and index 0 holds "0".
            For hour As Integer = 0 To 23
                cobAtHour.Items.Add(hour.ToString)
            Next
            globalClass.ResizeFormControls(Me, 16.0F)

            ' ReturningButtonSys must be set by the caller before Load. 0 or -1 opens a blank new
            ' button; any other value loads that button from the server.
            If (ReturningButtonSys = 0 OrElse ReturningButtonSys = -1) Then
                NewMode()
            Else
                EditMode()
            End If
        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub

    ''' <summary>
    ''' NewMode sets the defaults for a new button: 15 of the first unit in the list, hour 12, and
    ''' the amount-of-time option. EditMode also calls it to reset the form before it applies the
    ''' stored values.
    ''' </summary>
    Private Sub NewMode()
        txtCaption.Text = ""
        txtAmountOfTime.Text = "15"
        cobUnitOfTime.SelectedIndex = 0
        cobAtHour.SelectedIndex = 12
        rbtnAmountOfTime.Checked = True
    End Sub

    Private Sub EditMode()
        Dim row As DataRow = Nothing
        ' All of the organisation's buttons are loaded, and the one whose ReturningButtonSys
        ' matches as text is chosen. If several rows match, the last one is used.
        Dim ds As DataSet = o.DataAccess.LoadSQLFromWeb("EXEC eb_ReturningButtons_GetByOrganizationSys @OrganizationSys = " & o.DataAccess.DBInNum(g_OrganizationSys, False))
        If ds IsNot Nothing AndAlso ds.Tables.Count > 0 Then
            For Each dr As DataRow In ds.Tables(0).Rows
                If dr("ReturningButtonSys").ToString = ReturningButtonSys.ToString Then row = dr
            Next
        End If
        ' A failed load and a missing button end the same way. NewMode never runs, so the controls
        ' keep the values they had before.
        If row Is Nothing Then
            AdvMessageBox.Show(New Exception("Button doesn't exist"))
            Exit Sub
        End If
        Try
            ' The stored order is kept so that an update leaves the button in its place. A DBNull
            ' value here throws, and the Catch below reports that the button doesn't exist.
            If row.Table.Columns.Contains("DisplayOrder") Then Me.DisplayOrder = row("DisplayOrder")
            ' Fields that the stored kind does not use keep NewMode's defaults. For example, an
            ' at-hour button still shows 15 in the amount box.
            NewMode()
            ' The kind is chosen in this order: IsCustom first, then IsUnknown, then a non-empty
            ' AtHour, and amount of time last. A row with IsCustom true and AtHour 9 opens as
            ' custom.
            If CBool(row("IsCustom")) Then
                rbtnCustom.Checked = True
            ElseIf CBool(row("IsUnknown")) Then
                rbtnUnknown.Checked = True
            ElseIf row.Table.Columns.Contains("AtHour") AndAlso row("AtHour").ToString <> "" Then
                rbtnAtHour.Checked = True
                cobAtHour.SelectedItem = row("AtHour").ToString
            Else
                rbtnAmountOfTime.Checked = True
                If row.Table.Columns.Contains("AmountOfTime") Then txtAmountOfTime.Text = row("AmountOfTime").ToString
                ' The stored unit is selected only if it matches a list item exactly. Otherwise
                ' the first unit from NewMode stays selected.
                If row.Table.Columns.Contains("UnitOfTime") AndAlso cobUnitOfTime.Items.Contains(row("UnitOfTime").ToString) Then cobUnitOfTime.SelectedItem = row("UnitOfTime").ToString
            End If
            txtCaption.Text = row("ButtonCaption").ToString
        Catch ex As Exception
            AdvMessageBox.Show(New Exception("Button doesn't exist", ex))
        End Try
    End Sub

    Private Sub cmdSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSave.Click
        Try
            ' The Finally block below puts the cursor back even when a validation check leaves
            ' through Exit Sub.
            Cursor.Current = Cursors.WaitCursor
            Try
                Dim buttonCaption As String = txtCaption.Text.Trim
                If buttonCaption = "" Then
                    lblError.Text = "Button caption is required"
                    Exit Sub
                End If
                ' frmStatusDetail splits the button name on "_", so no value may contain it.
                If Not txtCaption.Text.IndexOf("_") = -1 Then
                    lblError.Text = "Caption cannot contain the '_' character."
                    Exit Sub
                End If
                Dim amountOfTime As Integer
                ' The amount is checked only when that option is chosen. Values such as "0", "-5"
                ' or "abc" are rejected. For the other kinds, amountOfTime stays 0 and NULL is
                ' sent instead.
                If rbtnAmountOfTime.Checked AndAlso (Not Integer.TryParse(txtAmountOfTime.Text.Trim, amountOfTime) OrElse amountOfTime <= 0) Then
                    lblError.Text = "Amount of time is required"
                    Exit Sub
                End If

                Dim sql As String
                If (ReturningButtonSys = 0 OrElse ReturningButtonSys = -1) Then
                    Dim oDS As DataSet = o.DataAccess.LoadSQLFromWeb("EXEC eb_ReturningButtons_GetByOrganizationSys @OrganizationSys = " & o.DataAccess.DBInNum(g_OrganizationSys, False))
                    ' A new button goes after the existing ones. With 4 buttons stored,
                    ' DisplayOrder becomes 5. If the load fails, DisplayOrder keeps its starting
                    ' value of 1.
                    If oDS IsNot Nothing AndAlso oDS.Tables.Count > 0 Then Me.DisplayOrder = oDS.Tables(0).Rows.Count + 1
                    sql = "EXEC eb_ReturningButtons_Insert @ReturningButtonSys = NULL"
                Else
                    sql = "EXEC eb_ReturningButtons_Update @ReturningButtonSys = " & o.DataAccess.DBInNum(ReturningButtonSys, False)
                End If
                sql &= ", @OrganizationSys = " & o.DataAccess.DBInNum(g_OrganizationSys, False)
                sql &= ", @ButtonCaption = " & o.DataAccess.DBIn(buttonCaption, False, False, False, False)
                ' Only the fields of the chosen kind get values, and the others are sent as NULL.
                ' An at-hour button therefore sends NULL amount and unit, along with the chosen
                ' hour.
                sql &= ", @AmountOfTime = " & If(rbtnAmountOfTime.Checked, o.DataAccess.DBInNum(amountOfTime, False), "NULL")
                sql &= ", @UnitOfTime = " & If(rbtnAmountOfTime.Checked, o.DataAccess.DBIn(cobUnitOfTime.Text, False, False, False, False), "NULL")
                sql &= ", @AtHour = " & If(rbtnAtHour.Checked, o.DataAccess.DBInNum(cobAtHour.Text, False), "NULL")
                sql &= ", @IsUnknown = " & o.DataAccess.DBInNum(rbtnUnknown.Checked, False)
                sql &= ", @IsCustom = " & o.DataAccess.DBInNum(rbtnCustom.Checked, False)
                sql &= ", @DisplayOrder = " & o.DataAccess.DBInNum(DisplayOrder, False)

                ' When the call returns False, the form stays open with its entries, so the user
                ' can save again.
                If Not o.DataAccess.ExecuteSQLFromWeb(sql) Then
                    AdvMessageBox.Show(Globals.ErrorSavingReturningButton, "Error", AdvMessageBoxIcon.Exclamation)
                    Exit Sub
                End If
                ' The Cancel handler runs only after a successful save. It reopens the admin tab
                ' and closes this form.
                cmdCancel_Click(sender, e)
            Finally
                Cursor.Current = Cursors.Default
            End Try
        Catch ex As Exception
            AdvMessageBox.Show(New Exception(Globals.ErrorSavingReturningButton, ex), "Error", AdvMessageBoxIcon.Exclamation)
        End Try
    End Sub

    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        Try
            ' A new admin form is created when none exists. An error while showing it is only
            ' logged, and this form still closes.
            If AdminForm Is Nothing Then AdminForm = New frmAdmin()
            Try
                AdminForm.Show()
                ' Reloading the tab makes the new or changed button show in the list.
                AdminForm.LoadReturningButtonsTab(Nothing)
                AdminForm.SelectTabPage(frmAdmin.AdminTabPages.ReturningButtons)
            Catch ex As Exception
                Log.WriteLine(ex)
            End Try
            Me.Close()
            ' The shared reference is cleared so that the next edit creates a new instance.
            DefineReturningButtonForm = Nothing
        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub

    Private Sub txtCaption_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles txtCaption.MouseClick, txtAmountOfTime.MouseClick
        Try
            ' A keyboard opens only when no keyboard form exists, so another click while one is
            ' open does nothing. It receives the clicked box and that box's MaxLength.
            If KeyboardForm Is Nothing Then
                KeyboardForm = New frmKeyBoard
                KeyboardForm.ShowKeyboard(sender, CType(sender, TextBox).MaxLength, False, False, HelperLibrary.Keyboard.KeyboardControl.KeyboardTypes.Normal, GlobalMessages.Backgrounds.None)
            End If
        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub

    ''' <summary>
    ''' All four options share this handler, so each change enables only the inputs that belong to
    ''' the checked option.
    ''' </summary>
    Private Sub radioButton_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rbtnAmountOfTime.CheckedChanged, rbtnAtHour.CheckedChanged, rbtnUnknown.CheckedChanged, rbtnCustom.CheckedChanged
        txtAmountOfTime.Enabled = rbtnAmountOfTime.Checked
        cobUnitOfTime.Enabled = rbtnAmountOfTime.Checked
        cobAtHour.Enabled = rbtnAtHour.Checked
    End Sub

End Class
