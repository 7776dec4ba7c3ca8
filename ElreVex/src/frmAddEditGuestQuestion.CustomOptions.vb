' Edits the custom field attached to a guest question: it rebuilds the default-value editor when a
' field is picked, loads the field's stored file on the bwLoadFile worker, and manages the field's
' option list. Picking a field in cmbCustomFields builds an editor that matches its
' SettingValueType. For agreement and image types it calls RunBWLoadFileAsync, and the completion
' handler then copies the file name into the text boxes and marks the form loaded. The
' defaultValue field is shared state, written by the editors and by the single-check handlers of
' both lists. Each dialog button closes any instance already held on Main and creates a new one
' before showing it.
Imports HelperLibrary
Imports DAEIOBoard
Imports DAEIOBoard.BasicData

Partial Public Class frmAddEditGuestQuestion
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs off the UI thread and fills CurrentCustomColumn.File. The flag is cleared at the top of
    ''' each pass, so if it is set to True again while a pass runs, the loop does another pass. The
    ''' completed handler also checks the flag.
    ''' </summary>
    Private Sub bwLoadFile_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles bwLoadFile.DoWork
        rerunBWLoadFile = True
        While rerunBWLoadFile
            rerunBWLoadFile = False
            If IsDisposed Then Exit Sub
            Dim dbExists As Boolean = False
            Dim db As Byte() = Nothing
            Dim df As DataSet = Nothing
            Dim customColumn As BDCustomColumns = CurrentCustomColumn
            With customColumn
                ' AndAlso makes the FileSys and File reads run only for a non-null column. A file
                ' is fetched only when the column points at one (FileSys > 0) and none is cached
                ' yet, so picking the same field again does not download it again.
                If customColumn IsNot Nothing AndAlso .FileSys > 0 AndAlso .File Is Nothing Then
                    Try
                        ' If the download throws, the error is only logged and dbExists is set to
                        ' True. That value goes to GetFiles and stops the download result from
                        ' being assigned to FileData below.
                        db = daBoard.DownloadFile(g_OrganizationSys, .FileSys)
                    Catch ex As Exception
                        Log.WriteLine(ExceptionEx.ToStringRecursive(ex))
                        dbExists = True
                    End Try
                    Try
                        ' Exceptions from GetFiles or the list conversion are not caught here, so
                        ' they end the worker and reach the completed handler as e.Error.
                        df = daBoard.GetFiles(New Integer() {.FileSys}, True, dbExists)
                        ' Only the first returned row is kept as the column's file record.
                        .File = DataSetEx.ToList(Of BDFiles)(df).FirstOrDefault
                        If dbExists = False Then
                            .File.FileData = db
                        End If
                    Finally
                        ' Finally disposes the DataSet whether GetFiles and the conversion succeed
                        ' or throw.
                        If Not (df Is Nothing) Then
                            df.Dispose()
                            df = Nothing
                        End If
                    End Try
                End If
            End With
            db = Nothing
        End While
    End Sub
    ''' <summary>
    ''' Can be called from any thread. If it is not on the UI thread, it re-posts itself with
    ''' BeginInvoke and the same arguments, so the UI work below runs only on the form's thread.
    ''' </summary>
    Private Sub bwLoadFile_RunWorkerCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bwLoadFile.RunWorkerCompleted
        Try
            If Me.IsDisposed Then Exit Sub
            If Me.InvokeRequired Then
                Me.BeginInvoke(New System.ComponentModel.RunWorkerCompletedEventHandler(AddressOf bwLoadFile_RunWorkerCompleted), sender, e)
            Else
                UseWaitCursor = False
                ' A worker error is shown and nothing else happens, so FormLoaded stays unchanged
                ' in that case.
                If e.Error IsNot Nothing Then
                    AdvMessageBox.Show(e.Error)
                ElseIf e.Cancelled = False Then
                    ' If a rerun was asked for after the last pass, the worker is started again
                    ' instead of finishing. The form is marked loaded only after a run that did
                    ' not ask for another.
                    If rerunBWLoadFile Then
                        RunBWLoadFileAsync()
                    Else
                        AfterLoadingCustomColumnFile(CurrentCustomColumn)
                        FormLoaded = True
                        Me.HandleControlStates()
                    End If
                End If
            End If
        Catch ex As Exception
            AdvMessageBox.Show(ex)
        End Try
    End Sub
    ''' <summary>
    ''' Shows the loaded file's original name in every file-related text box. When the column or its
    ''' file is missing, it clears the agreement and static-file boxes.
    ''' </summary>
    Private Sub AfterLoadingCustomColumnFile(cc As BDCustomColumns)
        If cc IsNot Nothing AndAlso
            cc.File IsNot Nothing Then
            ' txtDefaultValue is created only by the fallback branch of the custom field editor
            ' builder, so it may still be Nothing here.
            If txtDefaultValue IsNot Nothing Then txtDefaultValue.Text = cc.File.OriginalFileName
            txtAgreement.Text = cc.File.OriginalFileName
            txtWebPageViewerStaticFile.Text = cc.File.OriginalFileName
        Else
            txtAgreement.Clear()
            txtWebPageViewerStaticFile.Clear()
        End If
    End Sub
    ''' <summary>
    ''' A question must exist before its translations can be edited. Otherwise the user only gets a
    ''' message.
    ''' </summary>
    Private Sub btnOpenManageTranslations_Click(sender As Object, e As EventArgs) Handles btnOpenManageTranslations.Click
        If CurrentQuestion IsNot Nothing Then
            lblError.Text = String.Empty
            Try
                ' Main keeps a single localization form. An existing one is closed and replaced so
                ' each opening starts from a fresh instance. A failure while replacing it is only
                ' logged.
                If Main.AddEditGuestQuestionLocalization Is Nothing Then
                    Main.AddEditGuestQuestionLocalization = New frmAddEditGuestQuestionLocalization
                Else
                    Try
                        Main.AddEditGuestQuestionLocalization.Close()
                        Main.AddEditGuestQuestionLocalization = Nothing
                        Main.AddEditGuestQuestionLocalization = New frmAddEditGuestQuestionLocalization
                    Catch ex As Exception
                        Log.WriteLine(ex)
                    End Try
                End If

                Main.AddEditGuestQuestionLocalization.CurrentQuestion = CurrentQuestion
                ' Modal. The form is disposed only when the user confirms with OK.
                If Main.AddEditGuestQuestionLocalization.ShowDialog = Windows.Forms.DialogResult.OK Then
                    Main.AddEditGuestQuestionLocalization.Dispose()
                End If
            Catch ex As Exception
                Log.WriteLine(ex)
            End Try
        Else
            AdvMessageBox.Show("You need to create a question before editing its translations.", "Question Needed", AdvMessageBoxIcon.None)
        End If
    End Sub

    ''' <summary>
    ''' Opens the decisions form without blocking this form. It gets the full question list and the
    ''' current question. Errors while replacing an earlier instance are wrapped and shown to the
    ''' user.
    ''' </summary>
    Private Sub btnDecisions_Click(sender As Object, e As System.EventArgs) Handles btnDecisions.Click
        Try
            If Main.AddEditGuestQuestionDecision Is Nothing Then
                Main.AddEditGuestQuestionDecision = New frmAddEditGuestQuestionDecision
            Else
                Try
                    Main.AddEditGuestQuestionDecision.Close()
                    Main.AddEditGuestQuestionDecision = Nothing
                    Main.AddEditGuestQuestionDecision = New frmAddEditGuestQuestionDecision
                Catch ex As Exception
                    AdvMessageBox.Show(New Exception("Errors occurred, see Details", ex))
                End Try
            End If
            Main.AddEditGuestQuestionDecision.Questions = Questions
            Main.AddEditGuestQuestionDecision.CurrentQuestion = CurrentQuestion
            Main.AddEditGuestQuestionDecision.Show()
        Catch ex As Exception
            AdvMessageBox.Show(New Exception("Errors occurred, see Details", ex))
        End Try
    End Sub
    ''' <summary>
    ''' One handler for the profile list, the video check boxes, the picture countdown check box and
    ''' the web page viewer radio buttons. Any change to them only re-evaluates which controls are
    ''' enabled.
    ''' </summary>
    Private Sub control_ValueChanged(sender As Object, e As System.EventArgs) _
        Handles lstHereToSeeProfiles.SelectedIndexChanged,
        chkGuestVideoDontShowIfWatchedRecently.CheckedChanged,
        chkGuestVideoPlayImmediately.CheckedChanged,
        chkGuestVideoAutoProgressPageOnCompletion.CheckedChanged,
        chkGuestVideoPlayFullscreen.CheckedChanged,
        chkEnablePictureCountdown.CheckedChanged, rbWebPageViewerUrl.CheckedChanged, rbWebPageViewerStaticFile.CheckedChanged

        Try
            Me.HandleControlStates()
        Catch ex As Exception
            AdvMessageBox.Show(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Makes the check boxes behave like a required single choice. The clicked item is selected and
    ''' checked, any other checked item is cleared, and the item stays checked. For example, if item
    ''' 0 is checked and the user checks item 2, item 0 is unchecked, item 2 is checked, and
    ''' defaultValue becomes item 2's GuestHereToSeeProfileSys.
    ''' </summary>
    Private Sub lstHereToSeeProfiles_ItemCheck(ByVal sender As System.Object,
                                 ByVal e As System.Windows.Forms.ItemCheckEventArgs) Handles lstHereToSeeProfiles.ItemCheck
        Try
            ' Prevent the last item from being checked off
            If e.Index < 0 Then Exit Sub
            lstHereToSeeProfiles.SelectedIndices.Clear()
            lstHereToSeeProfiles.SelectedIndices.Add(e.Index)

            ' Unchecking in code below raises ItemCheck again. Detaching the handler first stops
            ' that nested call from re-running this logic.
            RemoveHandler lstHereToSeeProfiles.ItemCheck, AddressOf lstHereToSeeProfiles_ItemCheck

            Try
                ' Only the first checked item is cleared, which is enough while the single-check
                ' rule holds. A range exception raised here is logged and ignored.
                If lstHereToSeeProfiles.CheckedItems.Count > 0 Then lstHereToSeeProfiles.CheckedItems(0).Checked = False
            Catch ex As ArgumentOutOfRangeException
                Log.WriteLine(ex, False)
            End Try
            lstHereToSeeProfiles.Items(e.Index).Checked = True
            ' Forcing the new value to Checked cancels an attempt to uncheck the clicked item, so
            ' one profile stays chosen.
            e.NewValue = CheckState.Checked
            defaultValue = CType(lstHereToSeeProfiles.Items(e.Index).Tag, BDGuestHereToSeeProfile).GuestHereToSeeProfileSys
            AddHandler lstHereToSeeProfiles.ItemCheck, AddressOf lstHereToSeeProfiles_ItemCheck
        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub
    Private Sub lstHereToSeeProfiles_MouseDoubleClick(ByVal sender As System.Object,
                                ByVal e As System.Windows.Forms.MouseEventArgs) Handles lstHereToSeeProfiles.MouseDoubleClick
        ' Retrieve the location of the mouse pointer.
        Dim hti As ListViewHitTestInfo = lstHereToSeeProfiles.HitTest(e.Location)
        ' See if the item was double-clicked.
        If hti.Item IsNot Nothing Then
            ' Runs only when the double-click lands on an item. Clicks on empty space in the list
            ' are ignored.
            btnHereToSeeProfileEdit_Click(sender, EventArgs.Empty)
        End If
    End Sub
    ''' <summary>
    ''' Fills the field combo with the custom columns sorted by ColumnName. A blank entry with Tag 0
    ''' is placed first to mean no field.
    ''' </summary>
    Private Sub FillCustomColumnCombo(
        Optional selectedCustomColumnOptionSys As Integer? = Nothing)

        Dim list As List(Of Item) = (From x In CustomColumns Order By x.ColumnName Select x.GetItem()).ToList()
        list.Insert(0, New Item With {.Value = "", .Tag = 0})
        cmbCustomFields.DataSource = list
        ' Tries to select the entry whose tag matches the key. If the key is Nothing or not found,
        ' SelectedItem stays empty and the blank entry at index 0 is chosen. For example, key 7
        ' with no column 7 selects the blank entry.
        cmbCustomFields.SelectedItemTag = selectedCustomColumnOptionSys
        If cmbCustomFields.SelectedItem Is Nothing Then
            If cmbCustomFields.Items.Count > 0 Then cmbCustomFields.SelectedIndex = 0
        End If
    End Sub
    ''' <summary>
    ''' Checks only the option whose key matches and unchecks every other one. The matching item is
    ''' focused and scrolled into view. With no key, all items end up unchecked.
    ''' </summary>
    Private Sub SetCheckedCustomColumnOption(Optional customColumnOptionSys As Integer? = Nothing)
        For Each lvi As ListViewItem In lstOptions.Items
            If customColumnOptionSys.HasValue AndAlso
                CType(lvi.Tag, BDCustomColumnOptions).CustomColumnOptionSys = customColumnOptionSys.Value Then
                lvi.Checked = True
                lstOptions.FocusedItem = lvi
                lstOptions.EnsureVisible(lvi.Index)
            Else
                lvi.Checked = False
            End If
        Next
    End Sub
    ''' <summary>
    ''' Prepares a new active option for the current column and adds it to the column and to the
    ''' list only if the dialog returns OK. If no column is selected, the With block throws and the
    ''' error is shown. The enablement refresh in Finally still runs.
    ''' </summary>
    Private Sub btnCustomOptionNew_Click(sender As Object, e As EventArgs) Handles btnCustomOptionNew.Click
        lblError.Text = String.Empty
        Try
            If Main.AddEditGuestQuestionOption Is Nothing Then
                Main.AddEditGuestQuestionOption = New frmAddEditGuestQuestionOption
            Else
                Try
                    Main.AddEditGuestQuestionOption.Close()
                    Main.AddEditGuestQuestionOption = Nothing
                    Main.AddEditGuestQuestionOption = New frmAddEditGuestQuestionOption
                Catch ex As Exception
                    Log.WriteLine(ex)
                End Try
            End If

            Dim customColumn As BDCustomColumns = CurrentCustomColumn
            With customColumn
                Main.AddEditGuestQuestionOption.CurrentCustomColumnOption = New BDCustomColumnOptions With {
                    .CurrentValue = True,
                    .CustomColumnSys = customColumn.CustomColumnSys,
                    .OrganizationSys = customColumn.OrganizationSys,
                    .DisplayOrder = customColumn.CustomColumnOptions.Count + 1
                }
                If Main.AddEditGuestQuestionOption.ShowDialog() = Windows.Forms.DialogResult.OK Then
                    .CustomColumnOptions.Add(Main.AddEditGuestQuestionOption.CurrentCustomColumnOption)
                    Dim lvi = New ListViewItem()
                    ' The first column stays empty so it shows only the check box. The name goes
                    ' into sub-item 1, which the edit handler later updates.
                    lvi.Text() = Nothing
                    lvi.SubItems.Add(Main.AddEditGuestQuestionOption.CurrentCustomColumnOption.OptionName)
                    lvi.Tag = Main.AddEditGuestQuestionOption.CurrentCustomColumnOption
                    lstOptions.Items.Add(lvi)

                    lvi.Selected = True
                    lstOptions.EnsureVisible(lstOptions.Items.Count - 1)
                    lstOptions.FocusedItem = lvi
                    lstOptions.Focus()
                End If
            End With
        Catch ex As Exception
            AdvMessageBox.Show(ex)
        Finally
            HandleControlStates()
        End Try
    End Sub
    ''' <summary>
    ''' Edits the first selected option. The dialog is given the same object stored in the item's
    ''' Tag, so after OK only the displayed name in sub-item 1 needs refreshing.
    ''' </summary>
    Private Sub btnCustomOptionEdit_Click(sender As Object, e As EventArgs) Handles btnCustomOptionEdit.Click
        Try
            If lstOptions.SelectedItems.Count < 1 Then Exit Sub

            Dim lvi As ListViewItem = lstOptions.SelectedItems(0)
            Dim [option] As BDCustomColumnOptions = CType(lvi.Tag, BDCustomColumnOptions)

            If [option] IsNot Nothing Then
                lblError.Text = String.Empty
                If Main.AddEditGuestQuestionOption Is Nothing Then
                    Main.AddEditGuestQuestionOption = New frmAddEditGuestQuestionOption
                Else
                    Try
                        Main.AddEditGuestQuestionOption.Close()
                        Main.AddEditGuestQuestionOption = Nothing
                        Main.AddEditGuestQuestionOption = New frmAddEditGuestQuestionOption
                    Catch ex As Exception
                        Log.WriteLine(ex)
                    End Try
                End If
                Main.AddEditGuestQuestionOption.CurrentCustomColumnOption = [option]
                If Main.AddEditGuestQuestionOption.ShowDialog() = Windows.Forms.DialogResult.OK Then
                    lvi.SubItems(1).Text = [option].OptionName
                    lvi.Selected = True
                    lstOptions.EnsureVisible(lstOptions.SelectedIndices(0))
                    lstOptions.FocusedItem = lvi
                    lstOptions.Focus()
                End If
                ' Focus returns to the list whether or not the dialog was confirmed.
                lstOptions.Focus()
            End If
        Catch ex As Exception
            AdvMessageBox.Show(ex)
        End Try
    End Sub
    ''' <summary>
    ''' Deletes the selected option after confirmation. It is removed from the database first, then
    ''' from the column's collection, then from the list. Any dialog result other than Cancel
    ''' continues with the deletion.
    ''' </summary>
    Private Sub btnCustomOptionDelete_Click(sender As Object, e As EventArgs) Handles btnCustomOptionDelete.Click
        Try
            If lstOptions.SelectedItems.Count < 1 Then Exit Sub

            Dim [option] As BDCustomColumnOptions = lstOptions.SelectedItems(0).Tag

            If [option] IsNot Nothing Then
                If AdvConfirmBox.ShowDialog(String.Format("Are you sure you want to delete this option ""{0}""?", [option].OptionName),
                                            "Confirm Deletion", AdvMessageBoxIcon.Question) = Windows.Forms.DialogResult.Cancel Then
                    Exit Sub
                End If
                daBoard.DeleteCustomColumnOptions([option].CustomColumnOptionSys, False)
                CurrentCustomColumn.CustomColumnOptions.Remove([option])
                lstOptions.Items(lstOptions.SelectedIndices(0)).Remove()
                ' After a deletion the first remaining item is focused, scrolled into view and
                ' selected. An empty list is left with nothing selected.
                If lstOptions.Items.Count > 0 Then
                    lstOptions.FocusedItem = lstOptions.Items(0)
                    lstOptions.EnsureVisible(0)
                    lstOptions.SelectedIndices.Add(0)
                    lstOptions.Focus()
                End If
            End If
        Catch ex As Exception
            AdvMessageBox.Show(ex)
        Finally
            HandleControlStates()
        End Try
    End Sub
    ''' <summary>
    ''' Moves the single selected option up one place by removing it and inserting it again at the
    ''' previous index. For example, the item at index 2 moves to index 1. The first item, or a
    ''' selection of more or fewer than one item, is ignored. Only the ListView order changes here.
    ''' </summary>
    Private Sub btnCustomOptionUp_Click(sender As Object, e As EventArgs) Handles btnCustomOptionUp.Click
        Try
            If lstOptions.SelectedIndices.Count <> 1 Then Exit Sub
            Dim lvi As ListViewItem = lstOptions.Items(lstOptions.SelectedIndices(0))
            If lvi.Index <= 0 Then Exit Sub

            Dim oldIndex As Integer = lvi.Index
            lstOptions.Items.RemoveAt(lvi.Index)
            lstOptions.Items.Insert(oldIndex - 1, lvi)
            lstOptions.Items(oldIndex - 1).Selected = True

            lstOptions.Focus()
            lstOptions.EnsureVisible(oldIndex - 1)
            lstOptions.FocusedItem = lvi

            HandleControlStates()
        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub
    ''' <summary>
    ''' Mirror of the Up handler. The guard stops the last item from moving. For example, in a list
    ''' of 4 items, index 3 exits and index 1 moves to 2.
    ''' </summary>
    Private Sub btnCustomOptionDown_Click(sender As Object, e As EventArgs) Handles btnCustomOptionDown.Click
        Try
            If lstOptions.SelectedIndices.Count <> 1 Then Exit Sub
            Dim lvi As ListViewItem = lstOptions.Items(lstOptions.SelectedIndices(0))
            If lvi.Index >= lstOptions.Items.Count - 1 OrElse lvi.Index < 0 Then Exit Sub

            Dim oldIndex As Integer = lvi.Index
            lstOptions.Items.RemoveAt(lvi.Index)
            lstOptions.Items.Insert(oldIndex + 1, lvi)
            lstOptions.Items(oldIndex + 1).Selected = True

            lstOptions.Focus()
            lstOptions.EnsureVisible(oldIndex + 1)
            lstOptions.FocusedItem = lvi

            HandleControlStates()
        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub
    ''' <summary>
    ''' While bwLoadQuestion is running, the enablement refresh is skipped so that selection changes
    ''' caused during loading do not trigger it.
    ''' </summary>
    Private Sub lstOptions_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lstOptions.SelectedIndexChanged
        Try
            If bwLoadQuestion.IsBusy Then Exit Sub
            Me.HandleControlStates()
        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Rebuilds the default-value editor for the selected field's SettingValueType. The label text
    ''' is reset first. Nothing else happens when no field is selected.
    ''' </summary>
    Private Sub cmbCustomFields_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbCustomFields.SelectedIndexChanged
        Dim customColumn As BDCustomColumns = Me.CurrentCustomColumn
        lblDefaultValue.Text = "Default Value:"
        If customColumn IsNot Nothing Then
            ' Only the old radio buttons, date pickers and the text box are disposed. Clear
            ' removes every control from the panel, but any other controls are only detached, not
            ' disposed.
            Dim oldEditors As List(Of Control) = pnlDefaultValue.Controls.Cast(Of Control)().Where(Function(c) TypeOf c Is RadioButton OrElse TypeOf c Is DateTimePicker OrElse c Is txtDefaultValue).ToList()
            pnlDefaultValue.Controls.Clear()
            For Each oldEditor As Control In oldEditors
                oldEditor.Dispose()
            Next

            Select Case customColumn.SettingValueType
                Case SettingValueTypes.Boolean
                    Dim rbtn_no As New RadioButton
                    rbtn_no.Name = "rbtnNo"
                    rbtn_no.Text = "No"
                    rbtn_no.Dock = DockStyle.Left
                    AddHandler rbtn_no.CheckedChanged, AddressOf DefaultValue_Changed
                    pnlDefaultValue.Controls.Add(rbtn_no)

                    Dim rbtn_yes As New RadioButton
                    rbtn_yes.Name = "rbtnYes"
                    rbtn_yes.Text = "Yes"
                    rbtn_yes.Dock = DockStyle.Left
                    AddHandler rbtn_yes.CheckedChanged, AddressOf DefaultValue_Changed
                    pnlDefaultValue.Controls.Add(rbtn_yes)

                    ' None starts checked and means no default. A non-empty defaultValue is then
                    ' converted and moves the check to Yes or No.
                    Dim rbtn_none As New RadioButton
                    rbtn_none.Name = "rbtnNone"
                    rbtn_none.Text = "None"
                    rbtn_none.Dock = DockStyle.Left
                    rbtn_none.Checked = True
                    AddHandler rbtn_none.CheckedChanged, AddressOf DefaultValue_Changed
                    pnlDefaultValue.Controls.Add(rbtn_none)
                    If Not String.IsNullOrEmpty(defaultValue) Then
                        If AdvConvert.ToBoolean(defaultValue) = True Then
                            rbtn_yes.Checked = True
                        ElseIf AdvConvert.ToBoolean(defaultValue) = False Then
                            rbtn_no.Checked = True
                        End If
                    End If
                Case SettingValueTypes.DateTime,
                    SettingValueTypes.Date,
                    SettingValueTypes.Time
                    ' Date-like types use an up-down picker with a check box. The box is left
                    ' unchecked when there is no default, and checked and set from defaultValue
                    ' when one exists.
                    Dim dtp As New DateTimePicker
                    dtp.Dock = DockStyle.Fill
                    AddHandler dtp.ValueChanged, AddressOf DefaultValue_Changed
                    dtp.ShowUpDown = True
                    dtp.ShowCheckBox = True
                    dtp.Checked = False
                    dtp.Format = System.Windows.Forms.DateTimePickerFormat.Custom
                    ' Field Format Setting based on Kiosk Culture Setting
                    If customColumn.SettingValueType = SettingValueTypes.Time Then
                        ' Field is Time
                        dtp.CustomFormat = System.Globalization.CultureInfo.CurrentCulture.DateTimeFormat.LongTimePattern
                    ElseIf customColumn.SettingValueType = SettingValueTypes.Date Then
                        ' Field is Date
                        dtp.CustomFormat = System.Globalization.CultureInfo.CurrentCulture.DateTimeFormat.ShortDatePattern
                    Else
                        ' Field is DateTime
                        dtp.CustomFormat = System.Globalization.CultureInfo.CurrentCulture.DateTimeFormat.ShortDatePattern & " " & System.Globalization.CultureInfo.CurrentCulture.DateTimeFormat.LongTimePattern
                    End If
                    If Not String.IsNullOrEmpty(defaultValue) Then
                        dtp.Checked = True
                        ' Convert.ToDateTime parses defaultValue with the current culture's
                        ' formats, so a stored value in another format throws here.
                        dtp.Value = Convert.ToDateTime(defaultValue)
                    End If
                    pnlDefaultValue.Controls.Add(dtp)
                ' Option fields show the options list. Agreement and image fields start the file
                ' load, and image and unset fields also clear the auto-populate and auto-proceed
                ' boxes.
                Case SettingValueTypes.CustomColumnOption
                    FillOptionsList()
                Case SettingValueTypes.AgreementText
                    RunBWLoadFileAsync()
                Case SettingValueTypes.Image
                    chkAutoPopulate.Checked = False
                    chkAutoProceed.Checked = False
                    RunBWLoadFileAsync()
                Case SettingValueTypes.NotSet
                    chkAutoPopulate.Checked = False
                    chkAutoProceed.Checked = False
                Case SettingValueTypes.GuestProfile_HereToSeeType
                    ' The profile to preselect comes from the GuestHereToSeeProfileDefault
                    ' extended property. Nothing is passed when it is absent.
                    Dim hereToSeeProfileSys As Integer? = BDExtendedPropertyValueEx.GetDefaultValue(Of Integer?)(BDExtendedProperties, ExtendedProperties.GuestHereToSeeProfileDefault, Nothing)
                    FillHereToSeeProfilesList(hereToSeeProfileSys)
                Case Else
                    ' The text box is stored in the txtDefaultValue field, which
                    ' AfterLoadingCustomColumnFile also writes the file name into.
                    txtDefaultValue = New TextBox
                    txtDefaultValue.Text = defaultValue
                    txtDefaultValue.Dock = DockStyle.Fill
                    AddHandler txtDefaultValue.TextChanged, AddressOf DefaultValue_Changed
                    AddHandler txtDefaultValue.MouseClick, AddressOf txt_MouseClick
                    pnlDefaultValue.Controls.Add(txtDefaultValue)
            End Select
            ' As in the options list handler, the enablement refresh is skipped while a question
            ' is still loading.
            If bwLoadQuestion.IsBusy Then Exit Sub
            Me.HandleControlStates()
        End If
    End Sub
    Private Sub lstOptions_MouseDoubleClick(sender As Object, e As MouseEventArgs) Handles lstOptions.MouseDoubleClick
        Try
            Dim hti As ListViewHitTestInfo = lstOptions.HitTest(e.Location)
            If hti.Item IsNot Nothing Then
                ' Selects the double-clicked item first, so the edit handler, which reads
                ' SelectedItems(0), works on that item.
                If Not hti.Item.Selected Then hti.Item.Selected = True
                Me.HandleControlStates()
                btnCustomOptionEdit_Click(sender, EventArgs.Empty)
            End If
        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub
    ''' <summary>
    ''' Keeps at most one option checked, and its key becomes defaultValue. Unlike the profile list,
    ''' an option can be unchecked. For example, checking item 3 while item 1 is checked unchecks
    ''' item 1 and stores item 3's CustomColumnOptionSys. Unchecking item 3 afterwards sets
    ''' defaultValue to Nothing, so there is no default.
    ''' </summary>
    Private Sub lstOptions_ItemCheck(sender As Object, e As ItemCheckEventArgs) Handles lstOptions.ItemCheck
        Try
            If e.Index < 0 Then Exit Sub
            lstOptions.SelectedIndices.Clear()
            lstOptions.SelectedIndices.Add(e.Index)

            ' Detached for the same reason as in the profile list: the Checked changes below would
            ' otherwise re-enter this handler.
            RemoveHandler lstOptions.ItemCheck, AddressOf lstOptions_ItemCheck

            Try
                If lstOptions.CheckedItems.Count > 0 Then lstOptions.CheckedItems(0).Checked = False
            Catch ex As ArgumentOutOfRangeException
                Log.WriteLine(ex, False)
            End Try
            If e.NewValue = CheckState.Checked Then
                lstOptions.Items(e.Index).Checked = True
                defaultValue = CType(lstOptions.Items(e.Index).Tag, BDCustomColumnOptions).CustomColumnOptionSys
            Else
                defaultValue = Nothing
            End If
            AddHandler lstOptions.ItemCheck, AddressOf lstOptions_ItemCheck
        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub
End Class
