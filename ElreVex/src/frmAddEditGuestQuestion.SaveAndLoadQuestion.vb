' Loads a guest question into the add/edit form and saves it back. On load, a background worker
' fetches either the existing question or the custom columns a new question could use; its
' completion handler fills the form on the UI thread. On save, cmdSave_Click validates the visible
' tabs and test-converts the default value. SaveQuestion then writes the question, its extended
' properties and, for option lists, the option order. The form then returns to the admin panel
' through cmdCancel_Click. The defaultValue field, set by DefaultValue_Changed, carries the chosen
' default from the editor controls to the save.
Imports System.ComponentModel
Imports DAEIOBoard
Imports DAEIOBoard.BasicData
Imports HelperLibrary.Keyboard
Imports HelperLibrary

Partial Public Class frmAddEditGuestQuestion
    Inherits Form

    ''' <summary>
    ''' Builds two lists and saves both: question-level values keyed by QuestionSys, and
    ''' custom-column values keyed by CustomColumnSys (only the web page viewer writes to the
    ''' second). SaveQuestion calls this only after it has filled QuestionSys, so values for a new
    ''' question are keyed to the row just saved. The SettingValueType blocks match at most one
    ''' type. The MappedColumn blocks are tested separately, so a question can collect values from
    ''' both kinds of block.
    ''' </summary>
    Private Sub SaveExtendedProperties()
        Dim currentExtendedProperties As New List(Of BDCustomColumnExtendedProperty)
        Dim currentQuestionExtendedProperties As New List(Of BDQuestionExtendedProperty)

        'Questions
        If CurrentQuestion.CustomColumn.SettingValueType = SettingValueTypes.FileObject Then 'Agreement
            ' Combo selections are stored through their item Tag converted to Int32, not through
            ' their display text.
            BDExtendedPropertyValueEx.AddUpdateValue(currentQuestionExtendedProperties, CurrentQuestion.QuestionSys, ExtendedProperties.FileAcceptedType, Convert.ToInt32(cmbFileAcceptedOptions.SelectedItemTag))
        End If
        If CurrentQuestion.CustomColumn.SettingValueType = SettingValueTypes.Picture Then
            BDExtendedPropertyValueEx.AddUpdateValue(currentQuestionExtendedProperties, CurrentQuestion.QuestionSys, ExtendedProperties.GuestVideoCountdownEnabled, chkEnablePictureCountdown.Checked)
            BDExtendedPropertyValueEx.AddUpdateValue(currentQuestionExtendedProperties, CurrentQuestion.QuestionSys, ExtendedProperties.CameraCountdown, Convert.ToInt32(numPictureCountdown.Value))
            BDExtendedPropertyValueEx.AddUpdateValue(currentQuestionExtendedProperties, CurrentQuestion.QuestionSys, ExtendedProperties.PictureExistOption, Convert.ToInt32(cmbGuestPictureExistOptions.SelectedItemTag))
        End If
        If CurrentQuestion.CustomColumn.MappedColumn = CustomColumnMappedColumn.Name OrElse CurrentQuestion.CustomColumn.MappedColumn = CustomColumnMappedColumn.PrimaryName Then
            BDExtendedPropertyValueEx.AddUpdateValue(currentQuestionExtendedProperties, CurrentQuestion.QuestionSys, ExtendedProperties.GuestNameFuzzySearch, chkNameSearchEnabled.Checked)
            BDExtendedPropertyValueEx.AddUpdateValue(currentQuestionExtendedProperties, CurrentQuestion.QuestionSys, ExtendedProperties.SplitNameField, chkSplitNameField.Checked)
        End If
        If CurrentQuestion.CustomColumn.MappedColumn = CustomColumnMappedColumn.Company Then
            BDExtendedPropertyValueEx.AddUpdateValue(currentQuestionExtendedProperties, CurrentQuestion.QuestionSys, ExtendedProperties.CompanyFuzzySearch, chkCompanySearchEnabled.Checked)
        End If
        If CurrentQuestion.CustomColumn.MappedColumn = CustomColumnMappedColumn.HereToSee Then
            ' Only the first checked profile is stored as the default. When none is checked, a
            ' null value is written under GuestHereToSeeProfileSys.
            Dim HereToSeeProfile As Nullable(Of Integer) = Nothing
            If lstHereToSeeProfiles.CheckedItems.Count > 0 Then
                HereToSeeProfile = DirectCast(lstHereToSeeProfiles.CheckedItems(0).Tag, BDGuestHereToSeeProfile).GuestHereToSeeProfileSys
            End If
            BDExtendedPropertyValueEx.AddUpdateValue(currentQuestionExtendedProperties, CurrentQuestion.QuestionSys, ExtendedProperties.GuestHereToSeeProfileSys, HereToSeeProfile)
        End If
        If CurrentQuestion.CustomColumn.SettingValueType = SettingValueTypes.Signature Then 'Signature
            BDExtendedPropertyValueEx.AddUpdateValue(currentQuestionExtendedProperties, CurrentQuestion.QuestionSys, ExtendedProperties.SignatureExistOption, Convert.ToInt32(cmbSignatureExistOptions.SelectedItemTag))
        End If
        If CurrentQuestion.CustomColumn.SettingValueType = SettingValueTypes.Video Then 'Video
            BDExtendedPropertyValueEx.AddUpdateValue(currentQuestionExtendedProperties, CurrentQuestion.QuestionSys, ExtendedProperties.GuestVideoForceWatch, chkGuestVideoForceWatch.Checked)
            BDExtendedPropertyValueEx.AddUpdateValue(currentQuestionExtendedProperties, CurrentQuestion.QuestionSys, ExtendedProperties.GuestAutoplayVideoAgainXMinutesForSkipEnabled, chkGuestVideoAllowSkipIfWatchedXMinutes.Checked)
            BDExtendedPropertyValueEx.AddUpdateValue(currentQuestionExtendedProperties, CurrentQuestion.QuestionSys, ExtendedProperties.GuestAutoplayVideoAgainXMinutes, Convert.ToInt32(numGuestVideoMinutesToAllowSkip.Value))
            BDExtendedPropertyValueEx.AddUpdateValue(currentQuestionExtendedProperties, CurrentQuestion.QuestionSys, ExtendedProperties.GuestAutoplayVideoAllowSkipIfAlreadyWatched, chkGuestVideoAllowSkipIfAlreadyWatched.Checked)
            BDExtendedPropertyValueEx.AddUpdateValue(currentQuestionExtendedProperties, CurrentQuestion.QuestionSys, ExtendedProperties.GuestVideoMediaControl, chkGuestVideoAllowMediaControl.Checked)
            BDExtendedPropertyValueEx.AddUpdateValue(currentQuestionExtendedProperties, CurrentQuestion.QuestionSys, ExtendedProperties.GuestShowVideoImmediately, chkGuestVideoPlayImmediately.Checked)
            BDExtendedPropertyValueEx.AddUpdateValue(currentQuestionExtendedProperties, CurrentQuestion.QuestionSys, ExtendedProperties.VideoPlayFullscreen, chkGuestVideoPlayFullscreen.Checked)
            BDExtendedPropertyValueEx.AddUpdateValue(currentQuestionExtendedProperties, CurrentQuestion.QuestionSys, ExtendedProperties.GuestVideoAutoProgressPageOnCompletion, chkGuestVideoAutoProgressPageOnCompletion.Checked)
            BDExtendedPropertyValueEx.AddUpdateValue(currentQuestionExtendedProperties, CurrentQuestion.QuestionSys, ExtendedProperties.GuestVideoDontShowIfWatchedRecently, chkGuestVideoDontShowIfWatchedRecently.Checked)
            BDExtendedPropertyValueEx.AddUpdateValue(currentQuestionExtendedProperties, CurrentQuestion.QuestionSys, ExtendedProperties.GuestVideoDaysUntilShownAgain, Convert.ToInt32(numGuestVideoDaysUntilShownAgain.Value))
        End If
        If CurrentQuestion.CustomColumn.SettingValueType = SettingValueTypes.WebPageViewer Then
            ' Picks the URL mode when the URL radio is checked and the static-file mode otherwise.
            ' These two values go into the column-level list, so they apply to the custom column
            ' rather than only to this question. The URL text is stored whichever mode is chosen.
            Dim webPageViewerMode As WebPageViewerUrlMode = IIf(rbWebPageViewerUrl.Checked, WebPageViewerUrlMode.UrlFromQuestion, WebPageViewerUrlMode.StaticFileFromQuestion)
            BDExtendedPropertyValueEx.AddUpdateValue(currentExtendedProperties, CurrentQuestion.CustomColumnSys, ExtendedProperties.WebPageViewerUrlMode, CInt(webPageViewerMode))
            BDExtendedPropertyValueEx.AddUpdateValue(currentExtendedProperties, CurrentQuestion.CustomColumnSys, ExtendedProperties.WebPageViewerUrl, txtWebPageViewerUrl.Text)
        End If

        'Save Extended Properties.
        Main.daBoard.SaveExtendedPropertiesValues(currentExtendedProperties)
        ' Either list may be empty when no block above matched.
        Main.daBoard.SaveExtendedPropertiesValues(currentQuestionExtendedProperties)

        'Update memory extended properties for consistency
        For Each extendedProperty In currentExtendedProperties
            ' Mirrors every saved value into the in-memory ExtendedProperties collections, so the
            ' cached question and column match what was written without a reload.
            BDExtendedPropertyValueEx.AddUpdateRawValue(CurrentQuestion.CustomColumn.ExtendedProperties, extendedProperty.CustomColumnSys, extendedProperty.ExtendedProperty, extendedProperty.Value)
        Next
        For Each questionExtendedProperty In currentQuestionExtendedProperties
            BDExtendedPropertyValueEx.AddUpdateRawValue(CurrentQuestion.ExtendedProperties, questionExtendedProperty.QuestionSys, questionExtendedProperty.ExtendedProperty, questionExtendedProperty.Value)
        Next
    End Sub

    ''' <summary>
    ''' Creates a BDQuestion if none was loaded, copies the form controls onto it, saves it, and
    ''' then saves the extended properties and, for Options columns, the option order. Assumes
    ''' CurrentCustomColumn is set; cmdSave_Click checks this only when the general tab is present.
    ''' </summary>
    Private Sub SaveQuestion()
        Dim cc As BDCustomColumns = CurrentCustomColumn

        'Create
        If CurrentQuestion Is Nothing Then
            CurrentQuestion = New BDQuestion
            CurrentQuestion.DateCreated = DateTime.Now
            CurrentQuestion.CurrentValue = True
            CurrentQuestion.CustomColumnSys = cc.CustomColumnSys
            CurrentQuestion.CustomColumn = cc
            CurrentQuestion.QuestionProfileSys = CurrentQuestionProfileSys
            'Figure display order
            If Questions.Count > 0 Then
                ' Appends the new question after the loaded ones. With 3 questions loaded it gets
                ' DisplayOrder 4. With none loaded, DisplayOrder keeps the value a new BDQuestion
                ' starts with.
                CurrentQuestion.DisplayOrder = Questions.Count + 1
            End If
        End If

        'Set properties
        CurrentQuestion.QuestionText = txtQuestion.Text
        If cc.SettingValueType = SettingValueTypes.Options AndAlso Not String.IsNullOrWhiteSpace(txtOptionCaption.Text) Then
            CurrentQuestion.OptionsCaption = txtOptionCaption.Text
        Else
            CurrentQuestion.OptionsCaption = Nothing
        End If
        ' For Name and PrimaryName columns, AutoProceed, AutoPopulate and SkipAnswered are not
        ' touched, so an existing question keeps its stored values for them. The first test reads
        ' CurrentQuestion.CustomColumn and the second reads cc; for a new question these are the
        ' same object.
        If CurrentQuestion.CustomColumn.MappedColumn = CustomColumnMappedColumn.Name OrElse cc.MappedColumn = CustomColumnMappedColumn.PrimaryName Then
            'Name fields must display and be required.
            CurrentQuestion.DisplayQuestion = True
            CurrentQuestion.Required = True
        Else
            CurrentQuestion.AutoProceed = chkAutoProceed.Checked
            CurrentQuestion.AutoPopulate = chkAutoPopulate.Checked
            CurrentQuestion.SkipAnswered = chkSkipAnswered.Checked
            CurrentQuestion.DisplayQuestion = chkShow.Checked
            CurrentQuestion.Required = chkRequired.Checked
        End If
        CurrentQuestion.ShowToFirstPreReg = chkShowToFirstPreReg.Checked
        CurrentQuestion.HoursToSkip = Convert.ToInt32(intHoursToSkip.Value)
        CurrentQuestion.DaysToSkip = Convert.ToInt32(intDaysToSkip.Value)
        CurrentQuestion.TextAlignment = Convert.ToInt32(cmbTextAlignment.SelectedItemTag)

        ' defaultValue is empty or Nothing when no default was chosen, and then the stored default
        ' is cleared. cmdSave_Click has already run this same conversion, so a value that cannot
        ' convert never reaches this point.
        If Not String.IsNullOrEmpty(defaultValue) Then
            CurrentQuestion.DefaultValue = Main.ConvertCustomColumnValueToDBType(cc.SettingValueType, defaultValue, cc.AutoAccountForTimezone)
        Else
            CurrentQuestion.DefaultValue = Nothing
        End If

        CurrentQuestion.RequiresTemperature = chkRequireTemperature.Checked
        CurrentQuestion.HideOnPrereg = chkHideOnPrereg.Checked
        CurrentQuestion.RequireOnPrereg = chkRequireOnPrereg.Checked

        'Save; a new question takes its QuestionSys from the server's reply
        Dim saved As DataSet = Main.daBoard.InsertUpdateQuestions({CurrentQuestion})
        ' Reading the key back has to come before SaveExtendedProperties and before the admin tab
        ' reload in cmdCancel_Click, because both use QuestionSys. It reads the first row of the
        ' first returned table.
        If CurrentQuestion.QuestionSys <= 0 Then CurrentQuestion.QuestionSys = Convert.ToInt32(saved.Tables(0).Rows(0)("QuestionSys"))

        'Save Extended Properties
        SaveExtendedProperties()

        'Save updated option order if it's a custom option type
        If cc.SettingValueType = SettingValueTypes.Options Then
            SaveCustomColumnOptionsOrder()
        End If
    End Sub
    ''' <summary>
    ''' Renumbers the options 1..n in the order the list view shows them and sends two parallel
    ''' lists, where position i of one belongs to position i of the other. Example: items shown as
    ''' B, A, C with old orders 5, 2, 9 are sent as 1, 2, 3. The option objects held in the item
    ''' Tags are updated in place too.
    ''' </summary>
    Private Sub SaveCustomColumnOptionsOrder()
        'Configure Options order
        Dim optionSysArray As New List(Of Integer)
        Dim displayOrderArray As New List(Of Integer) 'we re-sort the display order to prevent any gaps, etc
        Dim displayOrderCounter As Integer = 0
        For Each lvi As ListViewItem In lstOptions.Items
            Dim cco As BDCustomColumnOptions = DirectCast(lvi.Tag, BDCustomColumnOptions)
            displayOrderCounter += 1
            cco.DisplayOrder = displayOrderCounter
            optionSysArray.Add(cco.CustomColumnOptionSys)
            displayOrderArray.Add(cco.DisplayOrder)
        Next
        Main.daBoard.UpdateCustomColumnOptionSortOrder(
              CurrentCustomColumn.OrganizationSys,
              optionSysArray, displayOrderArray)
    End Sub
    ''' <summary>
    ''' Also used after a successful save to leave the form. It shows the admin panel, or creates
    ''' one if none exists, selects the guest questions tab, then closes this form and clears
    ''' Main.AddEditGuestQuestion. An error while re-showing an existing admin form is logged, and
    ''' the form still closes.
    ''' </summary>
    Private Sub cmdCancel_Click(sender As Object, e As EventArgs) Handles cmdCancel.Click
        Try
            'Don't save anything, just show the admin panel.
            If Main.AdminForm IsNot Nothing Then
                Try
                    Main.AdminForm.Show()

                    'If we edited / created a question and changed the question profile, we need to reload that tab too
                    If CurrentQuestion IsNot Nothing AndAlso CurrentQuestion.QuestionSys > 0 Then
                        ' A question that was just saved now has a positive QuestionSys, so the
                        ' tab is reloaded with it. A new question that was cancelled before saving
                        ' skips the reload.
                        Main.AdminForm.LoadGuestQuestionsTab(CurrentQuestion.QuestionSys, True)
                    End If

                    Main.AdminForm.SelectTabPage(frmAdmin.AdminTabPages.GuestQuestions)
                    Main.AdminForm.Activate()
                Catch ex As Exception
                    Main.Log.WriteLine(ex)
                End Try
            Else
                ' A freshly created admin form gets no LoadGuestQuestionsTab call here.
                Main.AdminForm = New frmAdmin
                Main.AdminForm.Show()
                Main.AdminForm.SelectTabPage(frmAdmin.AdminTabPages.GuestQuestions)
                Main.AdminForm.Activate()
            End If
            Me.Close()
            Main.AddEditGuestQuestion = Nothing
        Catch ex As Exception
            Main.Log.WriteLine(ex)
        End Try
    End Sub
    ''' <summary>
    ''' Each check runs only when its tab is in tcQuestionTypes. The first failure shows its message
    ''' in lblError, switches to that tab, restores the cursor and returns without saving. After the
    ''' checks, the default value is test-converted, then the question is saved, and the cancel
    ''' handler is reused to return to the admin panel.
    ''' </summary>
    Private Sub cmdSave_Click(sender As Object, e As EventArgs) Handles cmdSave.Click
        Try
            Cursor.Current = Cursors.WaitCursor
            lblError.Text = ""

            'Check that all fields are valid.
            Dim cc As BDCustomColumns = CurrentCustomColumn
            ' When the general tab is absent, cc may be Nothing. The later checks reach cc only
            ' after their own tab test passes, because AndAlso stops at the first False.
            If tcQuestionTypes.TabPages.Contains(tpGeneral) Then 'custom fields / question text may not exist on the general question profiles.
                If cc Is Nothing Then
                    lblError.Text = "Custom Field is required."
                    tcQuestionTypes.SelectedTab = tpGeneral
                    Cursor.Current = Cursors.Default
                    Return
                End If
                If txtQuestion.Text = "" Then
                    lblError.Text = "Question is required."
                    tcQuestionTypes.SelectedTab = tpGeneral
                    Cursor.Current = Cursors.Default
                    Return
                End If
            End If
            ' The file, video and web page checks apply only while chkShow is checked, so a hidden
            ' question may be saved without its content.
            If tcQuestionTypes.TabPages.Contains(tpAgreement) AndAlso cc.SettingValueType = SettingValueTypes.FileObject AndAlso String.IsNullOrWhiteSpace(txtAgreement.Text) AndAlso chkShow.Checked Then
                lblError.Text = "File is required."
                tcQuestionTypes.SelectedTab = tpAgreement
                Cursor.Current = Cursors.Default
                Return
            End If
            If tcQuestionTypes.TabPages.Contains(tpCustomOptions) AndAlso cc.SettingValueType = SettingValueTypes.Options AndAlso lstOptions.Items.Count = 0 Then
                lblError.Text = "Option list is required. Please at least enter one option."
                tcQuestionTypes.SelectedTab = tpCustomOptions
                Cursor.Current = Cursors.Default
                Return
            End If
            If tcQuestionTypes.TabPages.Contains(tpHereToSee) AndAlso cc.MappedColumn = CustomColumnMappedColumn.HereToSee Then
                If lstHereToSeeProfiles.Items.Count = 0 Then
                    lblError.Text = "Here to see profile is required. Please at least enter one profile."
                    tcQuestionTypes.SelectedTab = tpHereToSee
                    Cursor.Current = Cursors.Default
                    Return
                ElseIf lstHereToSeeProfiles.CheckedIndices.Count = 0 OrElse Not lstHereToSeeProfiles.Items.Contains(lstHereToSeeProfiles.Items(lstHereToSeeProfiles.CheckedIndices(0))) Then
                    lblError.Text = "You must select a default profile."
                    tcQuestionTypes.SelectedTab = tpHereToSee
                    Cursor.Current = Cursors.Default
                    Return
                End If
            End If
            If tcQuestionTypes.TabPages.Contains(tpVideo) AndAlso cc.SettingValueType = SettingValueTypes.Video AndAlso String.IsNullOrWhiteSpace(txtVideoLocation.Text) AndAlso chkShow.Checked Then
                lblError.Text = "Video file is required."
                tcQuestionTypes.SelectedTab = tpVideo
                Cursor.Current = Cursors.Default
                Return
            End If
            If tcQuestionTypes.TabPages.Contains(tpWebViewer) AndAlso cc.SettingValueType = SettingValueTypes.WebPageViewer AndAlso chkShow.Checked Then
                ' Whichever source radio is selected must have non-blank text. The other box is
                ' not checked.
                If ((rbWebPageViewerStaticFile.Checked AndAlso String.IsNullOrWhiteSpace(txtWebPageViewerStaticFile.Text)) OrElse (rbWebPageViewerUrl.Checked AndAlso String.IsNullOrWhiteSpace(txtWebPageViewerUrl.Text))) Then
                    lblError.Text = "Web page is required."
                    tcQuestionTypes.SelectedTab = tpWebViewer
                    Cursor.Current = Cursors.Default
                    Return
                End If
            End If

            Try
                'Determine default values
                If Not String.IsNullOrEmpty(defaultValue) Then
                    ' The result is discarded. The call only brings a bad default value to light
                    ' as an exception before anything is written, and SaveQuestion converts it
                    ' again.
                    Main.ConvertCustomColumnValueToDBType(cc.SettingValueType, defaultValue, cc.AutoAccountForTimezone)
                End If
            Catch ex As Exception
                AdvMessageBox.Show(ex)
                Exit Sub
            End Try

            'Save 
            Try
                SaveQuestion()
                ' The reload flag is set, and the form closed, only when SaveQuestion finished
                ' without throwing. On failure the form stays open with the user's entries.
                Main.g_GuestQuestionsNeedReload = True
                cmdCancel_Click(sender, e)
            Catch ex As Exception
                AdvMessageBox.Show(ex)
                Cursor.Current = Cursors.Default
            End Try
            Cursor.Current = Cursors.Default
        Catch ex As Exception
            Main.Log.WriteLine(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Runs on the worker thread. It clears the shared lists and starts the here-to-see profile
    ''' load in parallel. For an existing question it loads the profile's questions and picks the
    ''' one matching CurrentQuestionSys. For a new question it runs three loads in parallel and
    ''' drops the columns the profile already uses. It waits for the profile preload before
    ''' returning, so the completion handler sees all the data, and any exception reaches it as
    ''' e.Error.
    ''' </summary>
    Private Sub bwLoadQuestion_DoWork(sender As Object, e As DoWorkEventArgs) Handles bwLoadQuestion.DoWork
        'Clear our data
        Questions.Clear()
        CurrentQuestion = Nothing
        CustomColumns.Clear()
        BDExtendedProperties.Clear()

        'Run "other" functions in the background, since we only need to populate them once
        Dim TaskPreload As Task = Task.Factory.StartNew(
            Sub()
                'Here to See Profiles
                HereToSeeProfiles = DataSetEx.ToList(Of BDGuestHereToSeeProfile)(Main.daBoard.GetGuestHereToSeeProfiles(Main.g_OrganizationSys))
            End Sub
        )

        'Run question specific functions
        'Get our question...
        If CurrentQuestionSys > 0 Then
            'Get the existing question
            Questions = Main.daBoard.GetQuestionsEx(Main.g_OrganizationSys, Nothing, True, Nothing, Nothing, Nothing, CurrentQuestionProfileSys, 1, True, False)
            ' When no question matches, CurrentQuestion stays Nothing and CustomColumns stays
            ' empty.
            CurrentQuestion = Questions.FirstOrDefault(Function(x) x.QuestionSys = CurrentQuestionSys)
            'Add the custom column to CustomColumns list
            If CurrentQuestion IsNot Nothing Then
                CustomColumns.Add(CurrentQuestion.CustomColumn)
            End If
        Else
            'This is a new question, don't do (as much) pre-load
            Dim TaskQuestion As New List(Of Task)
            ' Filled by the first task and read by the filter below. The filter runs after
            ' Task.WaitAll, so it sees the complete list. Each task writes to a different
            ' variable.
            Dim CustomColumnsExcluded As New List(Of Integer)
            TaskQuestion.Add(Task.Factory.StartNew(
                Sub()
                    'Load all excluded columns (so we don't load them)
                    CustomColumnsExcluded.AddRange((From x As BDQuestion In Main.daBoard.GetQuestionsEx(Main.g_OrganizationSys, , , , , , CurrentQuestionProfileSys) Select x.CustomColumnSys).ToList)
                End Sub
                ))

            TaskQuestion.Add(Task.Factory.StartNew(
                Sub()
                    'Load information and custom columns
                    CustomColumns = Main.daBoard.GetCustomColumnsEx(Main.g_OrganizationSys, Nothing, Nothing, True, False, True, UserTypeBitLegendModes.Guests,
                                                                    ColumnCategorySystems.Information, ColumnCategorySystems.CustomColumn)
                End Sub
                ))

            TaskQuestion.Add(Task.Factory.StartNew(
                Sub()
                    'Get extended properties
                    BDExtendedProperties = DataSetEx.ToList(Of BDExtendedProperty)(Main.daBoard.GetExtendedProperties(Nothing))
                End Sub
                ))
            ' If any task throws, WaitAll raises an AggregateException, which reaches the
            ' completion handler as e.Error.
            Task.WaitAll(TaskQuestion.ToArray)

            'Get rid of unwanted custom columns
            CustomColumns = CustomColumns.Where(
            Function(x)
                ' Keeps a column from getting a second question in the same profile. Example: if
                ' the profile already has questions on columns 5 and 8, and columns 5, 7 and 8
                ' were loaded, only 7 is offered.
                Return Not CustomColumnsExcluded.Contains(x.CustomColumnSys)
            End Function
            ).ToList
        End If

        'Wait for preloader to finish
        TaskPreload.Wait()
    End Sub
    ''' <summary>
    ''' Returns at once if the form is disposed, and re-posts itself to the UI thread when called
    ''' from another thread. On an error or a cancel it returns early, so the loader panel stays
    ''' visible and FormLoaded stays false. Otherwise it fills the form by the same
    ''' CurrentQuestionSys test that DoWork used.
    ''' </summary>
    Private Sub bwLoadQuestion_RunWorkerCompleted(sender As Object, e As RunWorkerCompletedEventArgs) Handles bwLoadQuestion.RunWorkerCompleted
        Try
            If IsDisposed Then
                Return
            End If
            If InvokeRequired Then
                BeginInvoke(New RunWorkerCompletedEventHandler(AddressOf bwLoadQuestion_RunWorkerCompleted), sender, e)
                Return
            End If

            Me.UseWaitCursor = False
            If Not e.Error Is Nothing Then
                ' A network error most likely occurred
                AdvMessageBox.Show(e.Error)
                Exit Sub
            End If
            If e.Cancelled Then
                Exit Sub
            End If

            If CurrentQuestionSys > 0 Then
                FillFormWithQuestionData()
            Else
                FillFormForNewQuestion()
            End If
            ' FormLoaded is set only after the fill methods have run and before
            ' HandleControlStates.
            FormLoaded = True
            HandleControlStates()
            flpLoader.Hide()
        Catch ex As Exception
            AdvMessageBox.Show(ex)
        End Try
    End Sub
    ''' <summary>
    ''' Main.KeyboardForm acts as a single-instance gate: a keyboard opens only when none is already
    ''' open. It is given the clicked box and its MaxLength in multi-line mode.
    ''' </summary>
    Private Sub txt_MouseClick(sender As Object, e As MouseEventArgs) Handles txtQuestion.MouseClick, txtOptionCaption.MouseClick
        Try
            If Main.KeyboardForm Is Nothing Then
                Main.KeyboardForm = New frmKeyBoard
                Main.KeyboardForm.ShowKeyboard(DirectCast(sender, TextBox), DirectCast(sender, TextBox).MaxLength, False, False, KeyboardControl.KeyboardTypes.MultiLine, GlobalMessages.Backgrounds.None)
            End If
        Catch ex As Exception
            Main.Log.WriteLine(ex)
        End Try
    End Sub
    ''' <summary>
    ''' Same as txt_MouseClick, but opens the keyboard in its URL layout for the web page address
    ''' box.
    ''' </summary>
    Private Sub txtUrl_MouseClick(sender As Object, e As MouseEventArgs) Handles txtWebPageViewerUrl.MouseClick
        Try
            If Main.KeyboardForm Is Nothing Then
                Main.KeyboardForm = New frmKeyBoard
                Main.KeyboardForm.ShowKeyboard(DirectCast(sender, TextBox), DirectCast(sender, TextBox).MaxLength, False, False, KeyboardControl.KeyboardTypes.Url, GlobalMessages.Backgrounds.None)
            End If
        Catch ex As Exception
            Main.Log.WriteLine(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Records the current default from whichever editor control raised the event. A TextBox
    ''' supplies its text. For radio buttons only the newly checked one counts: "None" gives an
    ''' empty string, while "Yes" and "No" give True and False. A DateTimePicker whose check box is
    ''' shown but unchecked gives Nothing. Both the empty string and Nothing make SaveQuestion clear
    ''' the stored default.
    ''' </summary>
    Private Sub DefaultValue_Changed(sender As Object, e As EventArgs)
        Try
            If TypeOf sender Is TextBox Then
                With DirectCast(sender, TextBox)
                    defaultValue = .Text
                End With
            ElseIf TypeOf sender Is RadioButton Then
                With DirectCast(sender, RadioButton)
                    If .Checked Then
                        Select Case .Text
                            Case "None"
                                defaultValue = String.Empty
                            Case "Yes"
                                defaultValue = True
                            Case "No"
                                defaultValue = False
                        End Select
                    End If
                End With
            ElseIf TypeOf sender Is DateTimePicker Then
                With DirectCast(sender, DateTimePicker)
                    If Not .ShowCheckBox OrElse .Checked Then
                        defaultValue = .Value
                    Else
                        defaultValue = Nothing
                    End If
                End With
            End If
        Catch ex As Exception
            Main.Log.WriteLine(ex)
        End Try
    End Sub
End Class
