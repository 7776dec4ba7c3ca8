Imports DAEIOBoard
Imports DAEIOBoard.BasicData
Imports HelperLibrary
Imports HelperLibrary.DBAndTableNames
Imports HelperLibrary.DataSetEx
Imports HelperLibrary.ControlExtensions
Imports System.Threading.Tasks
Imports ElreVex.Main
Imports HelperLibrary.Keyboard

Partial Public Class frmAddEditGuestQuestion
    Inherits System.Windows.Forms.Form

#Region "Background Workers (for Loading)"
    Private Sub bwLoadQuestion_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles bwLoadQuestion.DoWork
        ' Clear any existing data.
        Questions.Clear()
        CurrentQuestion = Nothing
        CustomColumns.Clear()
        BDExtendedProperties.Clear()

        ' The profile load runs alongside the branch below. It is waited on at the end, so DoWork
        ' cannot finish before HereToSeeProfiles is filled.
        Dim tskHereToSeeProfiles As Task =
            Task.Factory.StartNew(Sub() HereToSeeProfiles = ToList(Of BDGuestHereToSeeProfile)(daBoard.GetGuestHereToSeeProfiles(g_OrganizationSys)))

        ' A value above zero means an existing question is being edited. Otherwise a new one is
        ' being added.
        If CurrentQuestionSys > 0 Then
            ' Load up the list of questions and skip logic.
            Questions =
                daBoard.GetQuestionsEx(g_OrganizationSys,
                                       Nothing,
                                       True,
                                       Nothing,
                                       Nothing,
                                       Nothing,
                                       CurrentQuestionProfileSys,
                                       1,
                                       True,
                                       False)

            ' If no loaded question matches, CurrentQuestion stays Nothing and no custom column is
            ' added.
            CurrentQuestion =
                Questions.FirstOrDefault(Function(x) x.QuestionSys = CurrentQuestionSys)

            ' Add custom column (if applicable).
            If CurrentQuestion IsNot Nothing Then CustomColumns.Add(CurrentQuestion.CustomColumn)
        Else
            ' CurrentQuestionSys is not above 0, so we're adding a new question.
            ' No need to load the list of questions.

            ' Load ALL lookup columns.
            Dim tasks As New List(Of Task)
            Dim types As New List(Of Integer)

            ' The two tasks write to different fields, so they can run at the same time.
            With tasks
                .Add(Task.Factory.StartNew(Sub()
                                               CustomColumns = daBoard.GetCustomColumnsEx(g_OrganizationSys, Nothing, Nothing, True, False, True,
                                                                                       UserTypeBitLegendModes.IsAdmin Or UserTypeBitLegendModes.IsBackOfficeAdmin Or UserTypeBitLegendModes.IsProjectManager,
                                                                                       New ColumnCategorySystems() {CType(1, ColumnCategorySystems), CType(2, ColumnCategorySystems)})
                                           End Sub))
                .Add(Task.Factory.StartNew(Sub() BDExtendedProperties = ToList(Of BDExtendedProperty)(daBoard.GetExtendedProperties(Nothing))))
            End With

            ' If either task throws, WaitAll raises an AggregateException. It reaches
            ' RunWorkerCompleted as e.Error.
            Task.WaitAll(tasks.ToArray)

            If CurrentQuestion IsNot Nothing Then
                CustomColumns = (From x In CustomColumns
                             Where x.FileSys > 0 AndAlso
                               ((CurrentQuestion.AllowHTML AndAlso x.ColumnCategorySys = eColumnCategorySys_Text) OrElse
                                (CurrentQuestion.AllowRichText AndAlso x.ColumnCategorySys = eColumnCategorySys_FilePDF) OrElse
                                (CurrentQuestion.QuestionRenderTypeSys = eQuestionRenderTypeSys_GuestAgreement AndAlso x.ColumnCategorySys = eColumnCategorySys_FilePDF)
                               )).
                             ToList
            End If


        End If

        ' An exception from the profile task surfaces here and ends the worker with e.Error set.
        tskHereToSeeProfiles.Wait()
    End Sub

    Private Sub bwLoadQuestion_RunWorkerCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bwLoadQuestion.RunWorkerCompleted
        Try
            ' This is the result of the the DAL calls and setting the form controls so ignore this if the form is not visible.
            If Me.IsDisposed Then Exit Sub

            ' If the event arrives off the UI thread, it is re-posted to the form's thread and
            ' this call returns.
            If Me.InvokeRequired Then
                Me.BeginInvoke(New System.ComponentModel.RunWorkerCompletedEventHandler(AddressOf bwLoadQuestion_RunWorkerCompleted), New Object() {sender, e})
            Else
                ' The wait cursor is cleared before the error check, so a failed load does not
                ' leave it on.
                Me.UseWaitCursor = False

                ' Check to see if an error occured in the background process.
                If e.Error IsNot Nothing Then
                    AdvMessageBox.Show(e.Error)
                    Exit Sub
                ElseIf e.Cancelled Then
                    ' Next, handle the case where the user cancelled the operation.
                    ' Note that due to a race condition in the DoWork event handler, the Cancelled
                    ' flag may not have been set, even though CancelAsync was called.
                    Exit Sub
                Else
                    ' Everything completed normally.
                    If CurrentQuestionSys > 0 Then
                        ' The question data is filled in before HandleControlStates, which works
                        ' from the filled controls.
                        FillFormWithQuestionData()
                    Else
                        ' No need to do anything here with the questions, but we need to fill the form with the proper data.
                        FillFormForNewQuestion()

                    End If
                    HandleControlStates()
                End If
            End If
        Catch ex As Exception
            AdvMessageBox.Show(ex)
        End Try
    End Sub
#End Region 'Background Workers (for Loading)

#Region "Textbox MouseClick events for Keyboard"
    Private Sub txt_MouseClick(sender As System.Object, e As MouseEventArgs) Handles txtQuestion.MouseClick, txtOptionCaption.MouseClick
        Try
            ' Only one keyboard is opened at a time, shared through Main. Clicking again while it
            ' is showing does nothing.
            If Main.KeyboardForm Is Nothing Then
                Main.KeyboardForm = New frmKeyBoard
                Main.KeyboardForm.ShowKeyboard(DirectCast(sender, TextBox), DirectCast(sender, TextBox).MaxLength, False, False, CType(6, KeyboardControl.KeyboardTypes), GlobalMessages.Backgrounds.None)
            End If
        Catch ex As Exception
            Main.Log.WriteLine(ex)
        End Try
    End Sub

    Private Sub txtUrl_MouseClick(sender As System.Object, e As MouseEventArgs) Handles txtWebPageViewerUrl.MouseClick
        Try
            ' Same as the text keyboard, but the URL layout is used for the web page address.
            If Main.KeyboardForm Is Nothing Then
                Main.KeyboardForm = New frmKeyBoard
                Main.KeyboardForm.ShowKeyboard(DirectCast(sender, TextBox), DirectCast(sender, TextBox).MaxLength, False, False, KeyboardControl.KeyboardTypes.UrlKeyboard, GlobalMessages.Backgrounds.None)
            End If
        Catch ex As Exception
            Main.Log.WriteLine(ex)
        End Try
    End Sub
#End Region

#Region "Default Value controls' Changed events"
    ''' <summary>
    ''' Handles Changed events for the Default Value controls, setting the current Default Value based on what was selected
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Private Sub DefaultValue_Changed(sender As Object, e As EventArgs)
        Try
            ' One handler serves text boxes, radio buttons and date pickers. Any other sender
            ' leaves defaultValue unchanged.
            If TypeOf sender Is TextBox Then
                defaultValue = CType(sender, TextBox).Text
            ElseIf TypeOf sender Is RadioButton Then
                Dim rb As RadioButton = CType(sender, RadioButton)

                If rb.Checked Then
                    ' The match is on the button caption. A caption other than these three leaves
                    ' defaultValue unchanged.
                    Select Case rb.Text
                        Case "None"
                            ' "None" gives an empty string, while an unchecked date picker gives
                            ' Nothing. The two are kept apart.
                            defaultValue = String.Empty
                        Case "Yes"
                            ' The Boolean is stored as the string "True" or "False".
                            defaultValue = True
                        Case "No"
                            defaultValue = False
                    End Select
                End If
            ElseIf TypeOf sender Is DateTimePicker Then
                Dim dtp As DateTimePicker = CType(sender, DateTimePicker)
                ' A picker without a check box always supplies its value.
                If dtp.ShowCheckBox AndAlso Not dtp.Checked Then
                    defaultValue = Nothing
                Else
                    ' The date is converted to a string using the current culture.
                    defaultValue = dtp.Value
                End If
            End If
        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub
#End Region

#Region "Background Workers (for Loading)"
    ''' <summary>
    ''' Downloads any applicable custom column file data.
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Private Sub bwLoadFile_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles bwLoadFile.DoWork
        ' This won't be true at first, but if the sender calls RunWorkerAsync while this or the bwLoadQuestion is still BOTH running, this flag gets flipped so
        ' after the (this bwLoadFile's) current execution completes, it loops and runs again with the updated information.
        rerunBWLoadFile = True

        ' The loop repeats while another pass was requested during the one just finished.
        While rerunBWLoadFile
            ' Turn it off here so the next iteration isn't this.
            ' If the sender calls RunWorkerAsync while this bwLoadFile is running, this flag gets flipped so
            ' after the (this bwLoadFile's) current execution completes, it loops and runs again with the updated information.
            rerunBWLoadFile = False

            ' Stops early once the form has been closed.
            If IsDisposed Then Exit While

            ' Attempt to download one or more file data, if applicable.
            Dim failedDownload As Boolean = False

            Dim fileData As Byte() = Nothing
            Dim results As DataSet = Nothing

            With CurrentCustomColumn

                ' A column is downloaded only once. After .File is set, later passes skip it.
                If CurrentCustomColumn IsNot Nothing AndAlso .FileSys > 0 AndAlso .File Is Nothing Then
                    ' We don't HAVE a file object.
                    Try
                        ' Try to download the file (Just to emulate a connection...)
                        fileData = daBoard.DownloadFile(.FileSys)
                    Catch ex As Exception
                        Log.WriteLine(ExceptionEx.ToStringRecursive(ex))
                        ' The failure is recorded rather than rethrown, so the file record is
                        ' still requested below with failedDownload passed along.
                        failedDownload = True
                    End Try


                    Try
                        ' Now try to get the file object.
                        results = daBoard.GetFiles(New Integer() {.FileSys}, True, failedDownload)
                        .File = ToList(Of BDFiles)(results).FirstOrDefault()
                        ' If it connected, set the already downloaded byte array on the file object.
                        If Not failedDownload Then .File.FileData = fileData
                    Finally
                        ' Runs even when GetFiles or the assignment throws, so the DataSet is
                        ' always released.
                        If results IsNot Nothing Then
                            results.Dispose()
                            results = Nothing
                        End If
                    End Try
                End If
            End With

            ' Don't hang on to this too long (if possible).
            fileData = Nothing
        End While
    End Sub

    Private Sub bwLoadFile_RunWorkerCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bwLoadFile.RunWorkerCompleted
        Try
            ' This is the result of the file download so ignore this if the form is not visible.
            If Me.IsDisposed Then Exit Sub

            ' Same thread hand-off as in bwLoadQuestion_RunWorkerCompleted.
            If Me.InvokeRequired Then
                Me.BeginInvoke(New System.ComponentModel.RunWorkerCompletedEventHandler(AddressOf bwLoadFile_RunWorkerCompleted), New Object() {sender, e})
            Else
                Me.UseWaitCursor = False

                ' Check to see if an error occured in the background process.
                If e.Error IsNot Nothing Then
                    AdvMessageBox.Show(e.Error)
                    Exit Sub
                ElseIf e.Cancelled Then
                    ' Next, handle the case where the user cancelled the operation.
                    ' Note that due to a race condition in the DoWork event handler, the Cancelled
                    ' flag may not have been set, even though CancelAsync was called.
                    Exit Sub
                Else
                    ' Everything completed normally.

                    If rerunBWLoadFile Then
                        ' If, while this worker was running, another call to RunBWLoadFileAsync() was made, repeat the call
                        ' until we have everything we need.
                        RunBWLoadFileAsync()
                        ' AfterLoadingCustomColumnFile and HandleControlStates run after the final
                        ' pass, not here.
                        Exit Sub
                    Else
                        ' Nothing else is left to load. Do your stuff.
                        AfterLoadingCustomColumnFile(CurrentCustomColumn)

                        HandleControlStates()
                    End If

                End If
            End If
        Catch ex As Exception
            AdvMessageBox.Show(ex)
        End Try
    End Sub

    Private Sub AfterLoadingCustomColumnFile(ByVal cc As BDCustomColumns)
        ' A column without a file clears the agreement and static file boxes. txtDefaultValue is
        ' left as it was.
        If cc?.File IsNot Nothing Then
            ' txtDefaultValue is checked for Nothing, unlike the other two boxes.
            If txtDefaultValue IsNot Nothing Then txtDefaultValue.Text = cc.File.OriginalFileName
            txtAgreement.Text = cc.File.OriginalFileName
            txtWebPageViewerStaticFile.Text = cc.File.OriginalFileName
        Else
            txtAgreement.Clear()
            txtWebPageViewerStaticFile.Clear()
        End If
    End Sub

#End Region

    Private Sub btnOpenManageTranslations_Click(sender As Object, e As System.EventArgs) Handles btnOpenManageTranslations.Click
        ' Translations can only be edited once a question exists.
        If CurrentQuestion IsNot Nothing Then
            lblError.Text = String.Empty

            Try
                If AddEditGuestQuestionLocalization Is Nothing Then
                    AddEditGuestQuestionLocalization = New frmAddEditGuestQuestionLocalization
                Else
                    ' After it was closed -- then it just opened.
                    Try
                        ' Any earlier instance is closed and replaced, so each opening starts with
                        ' a new form.
                        AddEditGuestQuestionLocalization.Close()
                        AddEditGuestQuestionLocalization = Nothing
                        AddEditGuestQuestionLocalization = New frmAddEditGuestQuestionLocalization
                    Catch ex As Exception
                        Log.WriteLine(ex)
                    End Try
                End If

                AddEditGuestQuestionLocalization.CurrentQuestion = CurrentQuestion

                ' Modal: this form waits until the translation editor closes.
                If AddEditGuestQuestionLocalization.ShowDialog = DialogResult.OK Then AddEditGuestQuestionLocalization.Dispose()
            Catch ex As Exception
                Log.WriteLine(ex)
            End Try
        Else
            AdvMessageBox.Show("You need to create a question before editing its translations.", "Question Needed", AdvMessageBoxIcon.Hand)
        End If
    End Sub

    Private Sub btnDecisions_Click(sender As Object, e As EventArgs) Handles btnDecisions.Click
        Try
            ' Same close-and-recreate pattern as the translation editor.
            If AddEditGuestQuestionDecision Is Nothing Then
                AddEditGuestQuestionDecision = New frmAddEditGuestQuestionDecision
            Else
                ' After it was closed -- then it just opened.
                Try
                    AddEditGuestQuestionDecision.Close()
                    AddEditGuestQuestionDecision = Nothing
                    AddEditGuestQuestionDecision = New frmAddEditGuestQuestionDecision()
                Catch ex As Exception
                    AdvMessageBox.Show(New Exception("Errors occured, see Details", ex))
                End Try
            End If

            AddEditGuestQuestionDecision.Questions = Questions
            AddEditGuestQuestionDecision.CurrentQuestion = CurrentQuestion

            ' Modeless: this form stays usable while the decision editor is open.
            AddEditGuestQuestionDecision.Show()
        Catch ex As Exception
            AdvMessageBox.Show(New Exception("Errors occured, see Details", ex))
        End Try
    End Sub

#Region "Control Events"

    ''' <summary>
    ''' Handles form control events, once set, that are used to hide/enable other controls.
    ''' </summary>
    Private Sub chkAutoPopulate_CheckedChanged(sender As Object, e As EventArgs) Handles chkAutoPopulate.CheckedChanged
        ' Skip Answered depends on Auto Populate. It is cleared first, so HandleControlStates sees
        ' a consistent pair.
        If Not chkAutoPopulate.Checked Then
            chkSkipAnswered.Checked = False
        End If

        HandleControlStates()
    End Sub

    Private Sub control_ValueChanged(sender As Object, e As EventArgs) Handles _
        chkEnablePictureCountdown.CheckedChanged,
        lstHereToSeeProfiles.SelectedIndexChanged,
        chkGuestVideoAutoProgressPageOnCompletion.CheckedChanged, chkGuestVideoDontShowIfWatchedRecently.CheckedChanged, chkGuestVideoPlayFullscreen.CheckedChanged, chkGuestVideoPlayImmediately.CheckedChanged,
        rbWebPageViewerUrl.CheckedChanged, rbWebPageViewerStaticFile.CheckedChanged
        Try
            HandleControlStates()
        Catch ex As Exception
            AdvMessageBox.Show(ex)
        End Try
    End Sub

#Region "Here To See Profiles ListView (for Notes Required)"
    Private Sub lstHereToSeeProfiles_ItemCheck(sender As Object, e As ItemCheckEventArgs) Handles lstHereToSeeProfiles.ItemCheck
        Try
            ' Ignores events that refer to no item.
            If e.Index < 0 Then Exit Sub

            ' Select the item that will be selected.
            lstHereToSeeProfiles.SelectedIndices.Clear()
            lstHereToSeeProfiles.SelectedIndices.Add(e.Index)

            ' Remove the event handler
            RemoveHandler lstHereToSeeProfiles.ItemCheck, AddressOf lstHereToSeeProfiles_ItemCheck

            ' Only a single item is allowed to be checked. Uncheck any items.
            Try
                If lstHereToSeeProfiles.CheckedItems.Count > 0 Then
                    ' Unchecks whichever item was checked before, keeping at most one item
                    ' checked.
                    lstHereToSeeProfiles.CheckedItems(0).Checked = False
                End If
            Catch argOutOfRangeEx As ArgumentOutOfRangeException
                ' For some reason, this was occuring? 
                Log.WriteLine(argOutOfRangeEx, False)
            End Try

            ' Check the newly selected item
            lstHereToSeeProfiles.Items(e.Index).Checked = True
            ' Forces the new state to Checked. Clicking the checked item leaves it checked rather
            ' than clearing it.
            e.NewValue = Windows.Forms.CheckState.Checked

            ' Each item's Tag must be a BDGuestHereToSeeProfile. Its number becomes the default
            ' answer as text.
            defaultValue = DirectCast(lstHereToSeeProfiles.Items(e.Index).Tag, BDGuestHereToSeeProfile).GuestHereToSeeProfileSys
            ' Add the event handler back
            AddHandler lstHereToSeeProfiles.ItemCheck, AddressOf lstHereToSeeProfiles_ItemCheck
        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub

    Private Sub lstHereToSeeProfiles_MouseDoubleClick(sender As Object, e As MouseEventArgs) Handles lstHereToSeeProfiles.MouseDoubleClick
        ' Opens the editor only when the double-click lands on an item.
        If lstHereToSeeProfiles.HitTest(e.Location).Item IsNot Nothing Then btnHereToSeeProfileEdit_Click(sender, EventArgs.Empty)
    End Sub
#End Region

#End Region 'Control Events

#Region "Fill ListView and Combos"
    ''' <summary>
    ''' Fills the cmbCustomFields combo with the CustomColumns in this.CustomColumns.
    ''' Then, if selectedCustomColumnOptionSys has a value, it selects it. Otherwise, selects the top item.
    ''' </summary>
    ''' <param name="selectedCustomColumnOptionSys">The custom column to select.</param>
    Private Sub FillCustomColumnCombo(Optional ByVal selectedCustomColumnOptionSys As Integer? = Nothing)
        ' Entries are sorted by column name.
        Dim tmpCustomColumnCombos As List(Of Item) = (From x In CustomColumns
                                                Order By x.ColumnName
                                                Select x.CreateItem).
                    ToList

        ' Add a blank row at the start.
        tmpCustomColumnCombos.Insert(0, New Item With {.Value = "", .Tag = 0})

        With cmbCustomFields
            .DisplayMember = "Name"
            .ValueMember = "Sys"
            .DataSource = tmpCustomColumnCombos

            .SelectedItemTag = selectedCustomColumnOptionSys

            ' When the requested tag is not found, or none is given, the blank first entry is
            ' selected.
            If cmbCustomFields.SelectedItem Is Nothing AndAlso cmbCustomFields.Items.Count > 0 Then cmbCustomFields.SelectedIndex = 0
        End With
    End Sub

    Private Sub SetCheckedCustomColumnOption(Optional ByVal customColumnOptionSys As Integer? = Nothing)
        For Each item As ListViewItem In lstOptions.Items
            ' Each item's Tag must be a BDCustomColumnOptions. When customColumnOptionSys is
            ' Nothing, every item ends up unchecked.
            If customColumnOptionSys.HasValue AndAlso CType(item.Tag, BDCustomColumnOptions).CustomColumnOptionSys = customColumnOptionSys.Value Then
                ' Set this one.
                item.Checked = True
                lstOptions.FocusedItem = item
                lstOptions.EnsureVisible(item.Index)
            Else
                item.Checked = False
            End If
        Next
    End Sub
#End Region 'Fill ListView and Combos

    Private Sub btnCustomOptionNew_Click(sender As System.Object, e As System.EventArgs) Handles btnCustomOptionNew.Click
        lblError.Text = String.Empty

        Try
            If AddEditGuestQuestionOption Is Nothing Then
                AddEditGuestQuestionOption = New frmAddEditGuestQuestionOption
            Else
                ' After it was closed -- then it just opened.
                Try
                    AddEditGuestQuestionOption.Close()
                    AddEditGuestQuestionOption = Nothing
                    AddEditGuestQuestionOption = New frmAddEditGuestQuestionOption
                Catch ex As Exception
                    Log.WriteLine(ex)
                End Try
            End If

            With CurrentCustomColumn
                AddEditGuestQuestionOption.CurrentCustomColumnOption =
                New BDCustomColumnOptions With {
                    .CurrentValue = True,
                    .CustomColumnSys = .CustomColumnSys,
                    .OrganizationSys = .OrganizationSys,
                    .DisplayOrder = .CustomColumnOptions.Count + 1
                }

                If AddEditGuestQuestionOption.ShowDialog() = DialogResult.OK Then
                    ' The new option joins the column only on OK. Cancelling discards it.
                    .CustomColumnOptions.Add(AddEditGuestQuestionOption.CurrentCustomColumnOption)

                    ' ... And also add a row to the lstOptions control as well.
                    With lstOptions
                        Dim lvi As Object = New ListViewItem
                        ' The first column is left blank and the option name goes in sub-item 1,
                        ' which the edit handler updates.
                        lvi.Text = Nothing
                        lvi.SubItems.Add(AddEditGuestQuestionOption.CurrentCustomColumnOption.OptionName)
                        lvi.Tag = AddEditGuestQuestionOption.CurrentCustomColumnOption

                        .Items.Add(lvi)
                        lvi.Selected = True

                        .EnsureVisible(.Items.Count - 1)
                        .FocusedItem = lvi
                        .Focus()
                    End With
                End If
            End With

        Catch ex As Exception
            AdvMessageBox.Show(ex)
        Finally
            HandleControlStates()
        End Try
    End Sub

    Private Sub btnCustomOptionEdit_Click(sender As System.Object, e As System.EventArgs) Handles btnCustomOptionEdit.Click
        Try
            If lstOptions.SelectedItems.Count < 1 Then Exit Sub

            Dim lvi As ListViewItem = lstOptions.SelectedItems(0)
            ' Only the first selected row is edited.
            Dim cco As BDCustomColumnOptions = CType(lvi.Tag, BDCustomColumnOptions)

            If cco IsNot Nothing Then
                lblError.Text = String.Empty

                ' Now show the modal dialog.
                If AddEditGuestQuestionOption Is Nothing Then
                    AddEditGuestQuestionOption = New frmAddEditGuestQuestionOption
                Else
                    ' After it was closed -- then it just opened.
                    Try
                        AddEditGuestQuestionOption.Close()
                        AddEditGuestQuestionOption = Nothing
                        AddEditGuestQuestionOption = New frmAddEditGuestQuestionOption
                    Catch ex As Exception
                        Log.WriteLine(ex)
                    End Try
                End If
                AddEditGuestQuestionOption.CurrentCustomColumnOption = cco

                If AddEditGuestQuestionOption.ShowDialog() = DialogResult.OK Then
                    ' Refreshes the visible name from the edited option.
                    lvi.SubItems(1).Text = cco.OptionName
                    lvi.Selected = True

                    With lstOptions
                        .EnsureVisible(.SelectedIndices(0))
                        .FocusedItem = lvi
                        .Focus()
                    End With
                End If

                lstOptions.Focus()
            End If
        Catch ex As Exception
            AdvMessageBox.Show(ex)
        End Try
    End Sub

    Private Sub btnCustomOptionDelete_Click(sender As System.Object, e As System.EventArgs) Handles btnCustomOptionDelete.Click
        Try
            If lstOptions.SelectedItems.Count < 1 Then Exit Sub

            Dim cco As BDCustomColumnOptions = CType(lstOptions.SelectedItems(0).Tag, BDCustomColumnOptions)

            If cco IsNot Nothing Then
                ' Only Cancel stops the deletion. Any other result goes ahead.
                If AdvConfirmBox.ShowDialog($"Are you sure you want to delete this option ""{cco.OptionName}""?", "Confirm Deletion", AdvMessageBoxIcon.Question) = DialogResult.Cancel Then
                    Exit Sub
                End If

                ' Physically deletes.
                daBoard.DeleteCustomColumnOptions(cco.CustomColumnOptionSys, False)

                ' Remove from the list.
                CurrentCustomColumn.CustomColumnOptions.Remove(cco)

                ' Done with the row.
                lstOptions.Items(lstOptions.SelectedIndices(0)).Remove()

                ' If there are still rows left...
                If lstOptions.Items.Count > 0 Then
                    With lstOptions
                        ' After a deletion, the selection moves to the first remaining row.
                        .FocusedItem = .Items(0)
                        .EnsureVisible(0)
                        .SelectedIndices.Add(0)
                        .Focus()
                    End With
                End If
            End If
        Catch ex As Exception
            AdvMessageBox.Show(ex)
        Finally
            HandleControlStates()
        End Try
    End Sub

    Private Sub btnCustomOptionUp_Click(sender As System.Object, e As System.EventArgs) Handles btnCustomOptionUp.Click
        Try
            ' Moving applies only when exactly one row is selected.
            If lstOptions.SelectedIndices.Count = 1 Then
                Dim lvi As ListViewItem = lstOptions.Items(lstOptions.SelectedIndices(0))

                ' The first row cannot move up.
                If lvi.Index > 0 Then
                    ' Remove from ListView...
                    Dim existinglviIndex As Integer = lvi.Index
                    ' Removing and reinserting one place earlier swaps the row with the one above.
                    ' For example, the row at index 2 moves to index 1. Only the list order
                    ' changes here; DisplayOrder and CustomColumnOptions are not touched in this
                    ' method.
                    lstOptions.Items.RemoveAt(lvi.Index)
                    lstOptions.Items.Insert(existinglviIndex - 1, lvi)

                    lstOptions.Items(existinglviIndex - 1).Selected = True
                    lstOptions.Focus()

                    ' Then ensure visible and assign focus.
                    lstOptions.EnsureVisible(existinglviIndex - 1)
                    lstOptions.FocusedItem = lvi

                    HandleControlStates()
                End If
            End If
        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub

    Private Sub btnCustomOptionDown_Click(sender As System.Object, e As System.EventArgs) Handles btnCustomOptionDown.Click
        Try
            If lstOptions.SelectedIndices.Count = 1 Then
                Dim lvi As ListViewItem = lstOptions.Items(lstOptions.SelectedIndices(0))

                ' The last row cannot move down.
                If lvi.Index < lstOptions.Items.Count - 1 AndAlso
                    lvi.Index >= 0 Then
                    ' Remove from ListView...
                    Dim existinglviIndex As Integer = lvi.Index
                    ' The row is reinserted one place later. For example, the row at index 1 moves
                    ' to index 2.
                    lstOptions.Items.RemoveAt(lvi.Index)
                    lstOptions.Items.Insert(existinglviIndex + 1, lvi)

                    lstOptions.Items(existinglviIndex + 1).Selected = True
                    lstOptions.Focus()

                    ' Then ensure visible and assign focus.
                    lstOptions.EnsureVisible(existinglviIndex + 1)
                    lstOptions.FocusedItem = lvi

                    HandleControlStates()
                End If
            End If
        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub
End Class
