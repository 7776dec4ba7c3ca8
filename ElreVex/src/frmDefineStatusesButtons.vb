' Lets an operator create or edit one status button for the current organization, either tied to a
' mapping status chosen from a combo box or as a free "Other" button, and saves it through
' stored-procedure calls. Load fills the status combo, then picks new or edit mode from
' StatutsButtonSys; edit mode reads the stored row into the controls. The radio buttons, the combo
' box and the caption box drive each other through their change events, so setting one control can
' overwrite another. Save validates, builds an insert or update call, and on success returns to
' the admin form's status-buttons tab and closes.
Imports HelperLibrary

Public Class frmDefineStatusesButtons
    ''' <summary>
    ''' Only read in this form, never assigned here, so it must be set before Load runs for the form
    ''' to open in edit mode; 0 or -1 means a new button.
    ''' </summary>
    Public StatutsButtonSys As Integer
    Private OrganizationSys As Integer
    ''' <summary>
    ''' Holds the row read in EditMode; every read uses table 0, row 0 only.
    ''' </summary>
    Private StatusButtonSysDS As DataSet
    Private ButtonCaption As String
    ''' <summary>
    ''' Assigned only when a mapping status is chosen at save time; the "Other" paths send NULL
    ''' instead of this value.
    ''' </summary>
    Private MappingStatusSys As Integer
    Private UserStatusColor As Boolean
    Private UseUnknownReturningTime As Boolean
    Private Result As Boolean
    ''' <summary>
    ''' Starts at 1. Edit mode replaces it with the stored order, and a new button replaces it with
    ''' the existing count plus one, so an update keeps the loaded position.
    ''' </summary>
    Private DisplayOrder As Integer = 1


    ''' <summary>
    ''' Runs on every activation, not just the first, so the localized captions are re-applied each
    ''' time the form regains focus; failures are only logged.
    ''' </summary>
    Private Sub frmDefineStatusesButtons_Activated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Activated
        Try
            cmdCancel.Text = GlobalMessages.GetText(GlobalMessages.ButtonMessages.Cancel)
            cmdSave.Text = GlobalMessages.GetText(GlobalMessages.ButtonMessages.Save)
            rbtnMappingStatus.Text = GlobalMessages.GetText(GlobalMessages.LabelMessages.MappingStatus)
            lblCaption.Text = GlobalMessages.GetText(GlobalMessages.LabelMessages.Caption)
        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Errors during setup are logged and the form still opens, possibly with an empty combo box.
    ''' </summary>
    Private Sub frmDefineStatusesButtons_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Try
            lblError.Text = ""
            'Fill Mapping Status
            globalClass.FillStatusCombo(cobMappingStatus, "", False)
            globalClass.ResizeFormControls(Me, 16.0F)


            ' Zero and -1 both mean no stored button, matching the same test used in cmdSave_Click
            ' to choose insert over update.
            If (StatutsButtonSys = 0 OrElse StatutsButtonSys = -1) Then
                NewMode()
            Else
                EditMode()
            End If

        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Checking the mapping radio raises radioButton_CheckedChanged only if it was not already
    ''' checked. That handler selects the first status, and selecting it copies the status text into
    ''' the caption.
    ''' </summary>
    Private Sub NewMode()
        txtCaption.Text = ""
        ChkUnkonwnReturning.CheckState = CheckState.Unchecked
        ChkStatusColor.CheckState = CheckState.Checked

        rbtnMappingStatus.Checked = True
        ' Called directly so the caption gets the selected status's text even when the radio was
        ' already checked and its event did not fire.
        cobMappingStatus_SelectedIndexChanged(Nothing, Nothing)
    End Sub

    ''' <summary>
    ''' Fills the controls from the stored button. If the call returns nothing, or a row or column
    ''' is missing, it shows "Button doesn't exist" and leaves the controls as they are.
    ''' </summary>
    Private Sub EditMode()
        StatusButtonSysDS = New DataSet
        ' The number is appended as text to an EXEC string and run through LoadSQLFromWeb, which
        ' returns a DataSet or Nothing.
        Dim sSQL As String = "EXEC eb_StatusButtons_GetByStatusButtonSys "
        sSQL &= "@StatusButtonSys = " & o.DataAccess.DBInNum(StatutsButtonSys, False)
        StatusButtonSysDS = o.DataAccess.LoadSQLFromWeb(sSQL)

        ' A result with a table but no rows passes this test; the Rows(0) reads below then throw,
        ' and the Catch shows the same message with the cause attached.
        If (StatusButtonSysDS Is Nothing OrElse StatusButtonSysDS.Tables.Count = 0) Then
            AdvMessageBox.Show(New Exception("Button doesn't exist"))
            Exit Sub
        End If

        Try

            ' Assigned from an Object with implicit conversion; a DBNull value throws and is
            ' reported through the Catch as a missing button.
            If StatusButtonSysDS.Tables(0).Columns.Contains("DisplayOrder") Then
                Me.DisplayOrder = StatusButtonSysDS.Tables(0).Rows(0)("DisplayOrder")
            End If

            ' The presence of a Status column, not its value, decides between mapping and "Other"
            ' mode.
            If StatusButtonSysDS.Tables(0).Columns.Contains("Status") Then
                Dim MappingStatus As String = StatusButtonSysDS.Tables(0).Rows(0)("Status").ToString

                For i As Integer = 0 To cobMappingStatus.Items.Count - 1
                    If CType(cobMappingStatus.Items(i), DAEIOBoard.BasicData.BDStatus).Status = MappingStatus Then
                        cobMappingStatus.SelectedItem = cobMappingStatus.Items(i)
                        Exit For
                    End If
                Next
                ' If no item matched, this check makes the radio handler select the first status,
                ' so an unknown stored status silently shows the first one.
                rbtnMappingStatus.Checked = True
            Else
                ' The radio handler then sets the caption to "Other" and clears the colour box;
                ' both are overwritten by the stored values on the next lines.
                rbtnOther.Checked = True
            End If
            ' Caption and check boxes are set last on purpose, after the radio and combo events
            ' have run, so the stored values win over the defaults those handlers write.
            txtCaption.Text = StatusButtonSysDS.Tables(0).Rows(0)("ButtonCaption").ToString
            ChkUnkonwnReturning.Checked = CBool(StatusButtonSysDS.Tables(0).Rows(0)("UseUnknownReturningTime"))
            ChkStatusColor.Checked = CBool(StatusButtonSysDS.Tables(0).Rows(0)("UseStatusColor"))
        Catch ex As Exception
            AdvMessageBox.Show(New Exception("Button doesn't exist", ex))
            Exit Sub
        End Try
    End Sub


    ''' <summary>
    ''' Validates the inputs, then runs one of four paths: mapping or "Other", each as an insert or
    ''' an update. Validation errors go to lblError and stop without saving; database failures show
    ''' a message box and keep the form open.
    ''' </summary>
    Private Sub cmdSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSave.Click
        Try
            Cursor.Current = Cursors.WaitCursor

            Try
                ' The trimmed caption is what gets saved, so a caption of only spaces counts as
                ' empty.
                ButtonCaption = txtCaption.Text.Trim

                If ButtonCaption = "" Then
                    lblError.Text = "Button caption is required"
                    Cursor.Current = Cursors.Default
                    Exit Sub
                End If

                ' Checked on the untrimmed text, which gives the same answer because trimming
                ' removes only whitespace.
                If Not txtCaption.Text.IndexOf("_") = -1 Then
                    lblError.Text = "Caption cannot contain the '_' character."
                    Cursor.Current = Cursors.Default
                    Exit Sub
                End If

                ' An item whose StatusSys is -1 or lower is rejected like having no selection at
                ' all.
                If rbtnOther.Checked = False Then
                    If cobMappingStatus.SelectedIndex = -1 Then
                        lblError.Text = "Mapping Status is required"
                        Cursor.Current = Cursors.Default

                        Exit Sub
                    ElseIf CType(cobMappingStatus.SelectedItem, DAEIOBoard.BasicData.BDStatus).StatusSys > -1 Then
                        MappingStatusSys = CType(cobMappingStatus.SelectedItem, DAEIOBoard.BasicData.BDStatus).StatusSys
                    Else
                        lblError.Text = "Mapping Status is required"
                        Cursor.Current = Cursors.Default
                        Exit Sub
                    End If
                End If

                ' Both values are captured for every path, but the "Other" paths ignore the colour
                ' flag and always send 0.
                UserStatusColor = ChkStatusColor.Checked
                UseUnknownReturningTime = ChkUnkonwnReturning.Checked

                ' The two branches differ only in what goes into @MappingStatusSys and
                ' @UseStatusColor; any change to the parameter list has to be made in all four
                ' EXEC strings.
                If rbtnOther.Checked = True Then
                    ' The same new-versus-edit test as in Load, so a new button is inserted and a
                    ' loaded one is updated.
                    If (StatutsButtonSys = 0 OrElse StatutsButtonSys = -1) Then
                        Dim oDS As New DataSet
                        oDS = o.DataAccess.LoadSQLFromWeb("Exec eb_StatusButtons_GetByOrganizationSys " &
                                                          "@OrganizationSys = " & o.DataAccess.DBInNum(g_OrganizationSys, False))

                        If Not oDS Is Nothing Then
                            If oDS.Tables.Count > 0 Then
                                ' The new button goes last: with 4 buttons already stored for the
                                ' organization, DisplayOrder becomes 5. If the lookup returns
                                ' nothing, the current value, 1 for a new form, is used.
                                Me.DisplayOrder = oDS.Tables(0).Rows.Count + 1
                            End If
                        End If

                        'Insert
                        Dim SQLString As String = "EXEC eb_StatusButtons_Insert "
                        SQLString = SQLString & " @StatusButtonSys = NULL "
                        SQLString = SQLString & " ," & "@OrganizationSys = " & " " & o.DataAccess.DBInNum(g_OrganizationSys, False)
                        SQLString = SQLString & ", " & "@ButtonCaption = " & o.DataAccess.DBIn(ButtonCaption, False, False, False, False)
                        ' An "Other" button stores no mapping status and never uses the status
                        ' colour, whatever the check box showed.
                        SQLString = SQLString & ", " & "@MappingStatusSys = NULL"
                        SQLString = SQLString & ", " & "@UseStatusColor= 0 "
                        SQLString = SQLString & ", " & "@UseUnknownReturningTime = " & o.DataAccess.DBInNum(UseUnknownReturningTime, False)
                        SQLString = SQLString & ", " & "@DisplayOrder = " & o.DataAccess.DBInNum(DisplayOrder, False)
                        ' ExecuteSQLFromWeb returns False on failure instead of throwing, so the
                        ' error has to be looked up separately below.
                        Result = o.DataAccess.ExecuteSQLFromWeb(SQLString)

                        If Result = False Then
                            ' The failure detail is fetched by passing the exact SQL text that
                            ' failed; the message in its first row is shown as the inner exception
                            ' behind the details button.
                            Dim AnomaliesInfo As DataSet = o.DataAccess.LoadSQLFromWeb("EXEC eb_Anomalies_GetBySQLString @SQLString = " & o.DataAccess.DBIn(SQLString, False, False, False, False))
                            If Not AnomaliesInfo Is Nothing AndAlso AnomaliesInfo.Tables.Count > 0 Then
                                ' If the lookup returns a table with no rows this read throws, and
                                ' the outer Catch shows the generic save error with that exception
                                ' instead.
                                Dim ErrorMessage As String = AnomaliesInfo.Tables(0).Rows(0)("ErrorMessage").ToString
                                Dim DetailException As New Exception(ErrorMessage)
                                AdvMessageBox.Show(New Exception("Error saving Status Button." &
                                    "  This button may already exist.  Please set a unique Status Button or click Cancel.  Click details for more information.", DetailException), "Error", AdvMessageBoxIcon.Exclamation)
                                Cursor.Current = Cursors.Default
                                Exit Sub
                            End If
                            ' Reached when no detail could be found; the same text is shown
                            ' without an inner exception.
                            AdvMessageBox.Show("Error saving Status Button.  This button may already exist." &
                                               "  Please set a unique Status Button or click Cancel.  Click details for more information.", "Error", AdvMessageBoxIcon.Exclamation)
                            Cursor.Current = Cursors.Default
                            Exit Sub
                        End If
                    Else
                        'Update
                        Dim SQLString As String = "EXEC eb_StatusButtons_Update "
                        ' Updates pass the existing key and the DisplayOrder read in EditMode, so
                        ' editing does not move the button.
                        SQLString = SQLString & " @StatusButtonSys = " & o.DataAccess.DBInNum(StatutsButtonSys, False)
                        SQLString = SQLString & " ," & "@OrganizationSys = " & " " & o.DataAccess.DBInNum(g_OrganizationSys, False)
                        SQLString = SQLString & ", " & "@ButtonCaption = " & o.DataAccess.DBIn(ButtonCaption, False, False, False, False)
                        SQLString = SQLString & ", " & "@MappingStatusSys = NULL"
                        SQLString = SQLString & ", " & "@UseStatusColor= 0 "
                        SQLString = SQLString & ", " & "@UseUnknownReturningTime = " & o.DataAccess.DBInNum(UseUnknownReturningTime, False)
                        SQLString = SQLString & ", " & "@DisplayOrder = " & o.DataAccess.DBInNum(DisplayOrder, False)
                        Result = o.DataAccess.ExecuteSQLFromWeb(SQLString)

                        If Result = False Then
                            Dim AnomaliesInfo As DataSet = o.DataAccess.LoadSQLFromWeb("EXEC eb_Anomalies_GetBySQLString @SQLString = " & o.DataAccess.DBIn(SQLString, False, False, False, False))
                            If Not AnomaliesInfo Is Nothing AndAlso AnomaliesInfo.Tables.Count > 0 Then
                                Dim ErrorMessage As String = AnomaliesInfo.Tables(0).Rows(0)("ErrorMessage").ToString
                                Dim DetailException As New Exception(ErrorMessage)
                                AdvMessageBox.Show(New Exception("Error saving Status Button." &
                                    "  This button may already exist.  Please set a unique Status Button or click Cancel.  Click details for more information.", DetailException), "Error", AdvMessageBoxIcon.Exclamation)
                                Cursor.Current = Cursors.Default
                                Exit Sub
                            End If
                            AdvMessageBox.Show("Error saving Status Button.  This button may already exist." &
                                               "  Please set a unique Status Button or click Cancel.  Click details for more information.", "Error", AdvMessageBoxIcon.Exclamation)
                            Cursor.Current = Cursors.Default
                            Exit Sub
                        End If
                    End If
                ElseIf rbtnOther.Checked = False Then
                    If (StatutsButtonSys = 0 OrElse StatutsButtonSys = -1) Then
                        Dim oDS As New DataSet
                        oDS = o.DataAccess.LoadSQLFromWeb("Exec eb_StatusButtons_GetByOrganizationSys " &
                                                          "@OrganizationSys = " & o.DataAccess.DBInNum(g_OrganizationSys, False))

                        If Not oDS Is Nothing Then
                            If oDS.Tables.Count > 0 Then
                                Me.DisplayOrder = oDS.Tables(0).Rows.Count + 1
                            End If
                        End If

                        'Insert.
                        Dim SQLString As String = "EXEC eb_StatusButtons_Insert "
                        SQLString = SQLString & " @StatusButtonSys = NULL "
                        SQLString = SQLString & " ," & "@OrganizationSys = " & " " & o.DataAccess.DBInNum(g_OrganizationSys, False)
                        SQLString = SQLString & ", " & "@ButtonCaption = " & o.DataAccess.DBIn(ButtonCaption, False, False, False, False)
                        ' MappingStatusSys was filled during validation, which stops the save
                        ' before this point unless a valid status is selected.
                        SQLString = SQLString & ", " & "@MappingStatusSys = " & o.DataAccess.DBInNum(MappingStatusSys, False)
                        SQLString = SQLString & ", " & "@UseStatusColor= " & o.DataAccess.DBInNum(UserStatusColor, False)
                        SQLString = SQLString & ", " & "@UseUnknownReturningTime = " & o.DataAccess.DBInNum(UseUnknownReturningTime, False)
                        SQLString = SQLString & ", " & "@DisplayOrder = " & o.DataAccess.DBInNum(DisplayOrder, False)
                        Result = o.DataAccess.ExecuteSQLFromWeb(SQLString)

                        If Result = False Then
                            Dim AnomaliesInfo As DataSet = o.DataAccess.LoadSQLFromWeb("EXEC eb_Anomalies_GetBySQLString @SQLString = " & o.DataAccess.DBIn(SQLString, False, False, False, False))
                            If Not AnomaliesInfo Is Nothing AndAlso AnomaliesInfo.Tables.Count > 0 Then
                                Dim ErrorMessage As String = AnomaliesInfo.Tables(0).Rows(0)("ErrorMessage").ToString
                                Dim DetailException As New Exception(ErrorMessage)
                                AdvMessageBox.Show(New Exception("Error saving Status Button." &
                                    "  This button may already exist.  Please set a unique Status Button or click Cancel.  Click details for more information.", DetailException), "Error", AdvMessageBoxIcon.Exclamation)
                                Cursor.Current = Cursors.Default
                                Exit Sub
                            End If
                            AdvMessageBox.Show("Error saving Status Button.  This button may already exist." &
                                               "  Please set a unique Status Button or click Cancel.  Click details for more information.", "Error", AdvMessageBoxIcon.Exclamation)
                            Cursor.Current = Cursors.Default
                            Exit Sub
                        End If
                    Else
                        'Update
                        Dim SQLString As String = "EXEC eb_StatusButtons_Update "
                        SQLString = SQLString & " @StatusButtonSys = " & o.DataAccess.DBInNum(StatutsButtonSys, False)
                        SQLString = SQLString & " ," & "@OrganizationSys = " & " " & o.DataAccess.DBInNum(g_OrganizationSys, False)
                        SQLString = SQLString & ", " & "@ButtonCaption = " & o.DataAccess.DBIn(ButtonCaption, False, False, False, False)
                        SQLString = SQLString & ", " & "@MappingStatusSys = " & o.DataAccess.DBInNum(MappingStatusSys, False)
                        SQLString = SQLString & ", " & "@UseStatusColor = " & o.DataAccess.DBInNum(UserStatusColor, False)
                        SQLString = SQLString & ", " & "@UseUnknownReturningTime = " & o.DataAccess.DBInNum(UseUnknownReturningTime, False)
                        SQLString = SQLString & ", " & "@DisplayOrder = " & o.DataAccess.DBInNum(DisplayOrder, False)
                        Result = o.DataAccess.ExecuteSQLFromWeb(SQLString)

                        If Result = False Then
                            Dim AnomaliesInfo As DataSet = o.DataAccess.LoadSQLFromWeb("EXEC eb_Anomalies_GetBySQLString @SQLString = " & o.DataAccess.DBIn(SQLString, False, False, False, False))
                            If Not AnomaliesInfo Is Nothing AndAlso AnomaliesInfo.Tables.Count > 0 Then
                                Dim ErrorMessage As String = AnomaliesInfo.Tables(0).Rows(0)("ErrorMessage").ToString
                                Dim DetailException As New Exception(ErrorMessage)
                                AdvMessageBox.Show(New Exception("Error saving Status Button." &
                                    "  This button may already exist.  Please set a unique Status Button or click Cancel.  Click details for more information.", DetailException), "Error", AdvMessageBoxIcon.Exclamation)
                                Cursor.Current = Cursors.Default
                                Exit Sub
                            End If
                            AdvMessageBox.Show("Error saving Status Button.  This button may already exist." &
                                               "  Please set a unique Status Button or click Cancel.  Click details for more information.", "Error", AdvMessageBoxIcon.Exclamation)
                            Cursor.Current = Cursors.Default
                            Exit Sub
                        End If

                    End If
                End If

                ' Reached only after a successful save; every failure path exits earlier. It
                ' reuses the Cancel logic to refresh the admin list and close this form.
                cmdCancel_Click(sender, e)
            Finally
                ' Restores the cursor on every exit from the inner block, including the early
                ' validation returns.
                Cursor.Current = Cursors.Default
            End Try
        Catch ex As Exception
            AdvMessageBox.Show(New Exception("Error saving Status Button.  This button may already exist." &
                "  Please set a unique Status Button or click Cancel.  Click details for more information.", ex), "Error", AdvMessageBoxIcon.Exclamation)
        End Try
    End Sub

    ''' <summary>
    ''' Also the success path of cmdSave_Click. It brings up the shared admin form on its
    ''' status-buttons tab, reloading that tab so a saved change appears, then closes this form.
    ''' </summary>
    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        Try
            ' Failures while showing the existing admin form are only logged, so this form still
            ' closes.
            If AdminForm IsNot Nothing Then
                Try
                    AdminForm.Show()
                    AdminForm.LoadStatusButtonsTab(Nothing)
                    AdminForm.SelectTabPage(frmAdmin.AdminTabPages.StatusButtons)
                Catch ex As Exception
                    Log.WriteLine(ex)
                End Try
            Else
                ' A new admin form is loaded before it is shown; the existing one is shown first
                ' and then reloaded.
                AdminForm = New frmAdmin()
                AdminForm.LoadStatusButtonsTab(Nothing)
                AdminForm.Show()
                AdminForm.SelectTabPage(frmAdmin.AdminTabPages.StatusButtons)
            End If

            ' The shared reference is cleared after closing so it no longer points at this closed
            ' form.
            Me.Close()
            DefineStatusButtonForm = Nothing
        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub

    ''' <summary>
    ''' The on-screen keyboard opens only when no keyboard form is referenced; it receives the
    ''' caption box and its MaxLength so typed input respects the same limit.
    ''' </summary>
    Private Sub txtCaption_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles txtCaption.MouseClick
        Try
            If KeyboardForm Is Nothing Then
                KeyboardForm = New frmKeyBoard
                KeyboardForm.ShowKeyboard(sender, txtCaption.MaxLength, False, False, HelperLibrary.Keyboard.KeyboardControl.KeyboardTypes.Normal, GlobalMessages.Backgrounds.None)
            End If
        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Copies the displayed status name into the caption on every selection change, discarding
    ''' anything typed; this also fires when code changes the selection.
    ''' </summary>
    Private Sub cobMappingStatus_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cobMappingStatus.SelectedIndexChanged
        txtCaption.Text = cobMappingStatus.Text
    End Sub

    ''' <summary>
    ''' Both radio buttons share this handler, and a switch raises it twice, once for each button.
    ''' The "Checked" test makes only the newly checked button act.
    ''' </summary>
    Private Sub radioButton_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rbtnOther.CheckedChanged, rbtnMappingStatus.CheckedChanged
        Try
            Dim radioButton As RadioButton = CType(sender, RadioButton)
            ' Buttons are told apart by Name, so renaming a control without matching the other
            ' comparison stops that branch from running.
            If radioButton.Checked Then
                If radioButton.Name = rbtnMappingStatus.Name Then
                    cobMappingStatus.Enabled = True
                    ChkStatusColor.CheckState = CheckState.Checked
                    ChkStatusColor.Enabled = True
                    ' Selecting item 0 fills the caption through SelectedIndexChanged; with an
                    ' empty combo this assignment throws, and the exception is only logged.
                    If cobMappingStatus.SelectedIndex < 0 Then
                        cobMappingStatus.SelectedIndex = 0
                    End If
                ElseIf radioButton.Name = rbtnOther.Name Then
                    cobMappingStatus.SelectedIndex = -1
                    cobMappingStatus.Enabled = False
                    ChkStatusColor.CheckState = CheckState.Unchecked
                    ChkStatusColor.Enabled = False
                    ' This default caption passes save validation unchanged because it is
                    ' non-empty and has no underscore.
                    txtCaption.Text = "Other"
                End If
            End If
        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub

End Class
