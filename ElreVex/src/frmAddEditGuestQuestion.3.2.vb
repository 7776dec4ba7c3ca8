' Keeps the guest question editor in step with the chosen custom field and saves the edited
' question. HandleControlStates shows only the type tabs that fit the current custom column's
' value type or mapped column, and enables each control that depends on another one. cmdSave_Click
' checks the tabs that are shown, then calls SaveQuestion. SaveQuestion writes the question record
' first, then SaveExtendedProperties, then the option order for single-select lists. After a
' successful save it reuses cmdCancel_Click to go back to the admin form. The steps share
' CurrentQuestion, CurrentQuestionSys, CurrentCustomColumn and defaultValue.
Imports System.IO
Imports HelperLibrary
Imports DAEIOBoard
Imports DAEIOBoard.BasicData
Imports EBLP

Partial Public Class frmAddEditGuestQuestion
    Inherits Form

#Region "UI States"
    ''' <summary>
    ''' Can be called as often as needed: each tab is added only when it is missing and removed only
    ''' when it is present, so repeated calls neither duplicate nor lose pages.
    ''' </summary>
    Public Sub HandleControlStates()
        ' Until FormLoaded is set, a call changes nothing. A zero or negative CurrentQuestionSys
        ' is turned into Nothing so the checks below treat it as an unsaved question.
        If FormLoaded Then
            ' Wire up control states and visibility
            If CurrentQuestionSys <= 0 Then CurrentQuestionSys = Nothing

            ' Defaults are restored first because the branches further down only ever disable.
            ' Without this reset, a checkbox disabled for a name field would stay disabled after
            ' switching to another field.
            chkShow.Enabled = True
            chkRequired.Enabled = True
            chkAutoPopulate.Enabled = True
            chkSkipAnswered.Enabled = chkAutoPopulate.Checked
            chkAutoProceed.Visible = True

            ' Translations and decisions need a saved question id, so they stay off for a new
            ' question.
            btnOpenManageTranslations.Enabled = CurrentQuestionSys IsNot Nothing
            btnDecisions.Enabled = CurrentQuestionSys IsNot Nothing

            ' The custom field can be picked only while the question is unsaved; once it has an
            ' id, the field is locked.
            cmbCustomFields.Enabled = CurrentQuestionSys Is Nothing

            ' The default-value panel and its label are hidden when no editor control has been
            ' placed in the panel.
            pnlDefaultValue.Visible = pnlDefaultValue.Controls.Count > 0
            lblDefaultValue.Visible = pnlDefaultValue.Visible

            Dim customColumn = CurrentCustomColumn

            ' Layout is suspended while pages are swapped. The Finally block resumes it even if a
            ' tab operation throws.
            tcQuestionTypes.SuspendLayout()
            Try
                ' Each add/remove pair below follows one value type or mapped column. Add appends
                ' at the end, so newly shown pages land after any pages already present.
                If customColumn IsNot Nothing Then
                    ' Configure questions types to show (tabs)
                    If customColumn.SettingValueType = SettingValueTypes.FileUpload AndAlso Not tcQuestionTypes.TabPages.Contains(tpAgreement) Then
                        tcQuestionTypes.TabPages.Add(tpAgreement)
                    ElseIf customColumn.SettingValueType <> SettingValueTypes.FileUpload AndAlso tcQuestionTypes.TabPages.Contains(tpAgreement) Then
                        tcQuestionTypes.TabPages.Remove(tpAgreement)
                    End If
                    If customColumn.SettingValueType = SettingValueTypes.Camera AndAlso Not tcQuestionTypes.TabPages.Contains(tpCamera) Then
                        tcQuestionTypes.TabPages.Add(tpCamera)
                    ElseIf customColumn.SettingValueType <> SettingValueTypes.Camera AndAlso tcQuestionTypes.TabPages.Contains(tpCamera) Then
                        tcQuestionTypes.TabPages.Remove(tpCamera)
                    End If
                    ' First name and last name share the contact-name tab.
                    Dim personalNameTab = (customColumn.MappedColumn = CustomColumnMappedColumn.Firstname OrElse
                                           customColumn.MappedColumn = CustomColumnMappedColumn.Lastname)
                    If personalNameTab AndAlso Not tcQuestionTypes.TabPages.Contains(tpContactName) Then
                        tcQuestionTypes.TabPages.Add(tpContactName)
                    ElseIf Not personalNameTab AndAlso tcQuestionTypes.TabPages.Contains(tpContactName) Then
                        tcQuestionTypes.TabPages.Remove(tpContactName)
                    End If
                    If customColumn.MappedColumn = CustomColumnMappedColumn.Company AndAlso Not tcQuestionTypes.TabPages.Contains(tpCompany) Then
                        tcQuestionTypes.TabPages.Add(tpCompany)
                    ElseIf customColumn.MappedColumn <> CustomColumnMappedColumn.Company AndAlso tcQuestionTypes.TabPages.Contains(tpCompany) Then
                        tcQuestionTypes.TabPages.Remove(tpCompany)
                    End If
                    If customColumn.SettingValueType = SettingValueTypes.SingleSelectList AndAlso Not tcQuestionTypes.TabPages.Contains(tpCustomOptions) Then
                        tcQuestionTypes.TabPages.Add(tpCustomOptions)
                    ElseIf customColumn.SettingValueType <> SettingValueTypes.SingleSelectList AndAlso tcQuestionTypes.TabPages.Contains(tpCustomOptions) Then
                        tcQuestionTypes.TabPages.Remove(tpCustomOptions)
                    End If
                    If customColumn.MappedColumn = CustomColumnMappedColumn.GuestHereToSee AndAlso Not tcQuestionTypes.TabPages.Contains(tpHereToSee) Then
                        tcQuestionTypes.TabPages.Add(tpHereToSee)
                    ElseIf customColumn.MappedColumn <> CustomColumnMappedColumn.GuestHereToSee AndAlso tcQuestionTypes.TabPages.Contains(tpHereToSee) Then
                        tcQuestionTypes.TabPages.Remove(tpHereToSee)
                    End If
                    If customColumn.SettingValueType = SettingValueTypes.Signature AndAlso Not tcQuestionTypes.TabPages.Contains(tpSignature) Then
                        tcQuestionTypes.TabPages.Add(tpSignature)
                    ElseIf customColumn.SettingValueType <> SettingValueTypes.Signature AndAlso tcQuestionTypes.TabPages.Contains(tpSignature) Then
                        tcQuestionTypes.TabPages.Remove(tpSignature)
                    End If
                    If customColumn.SettingValueType = SettingValueTypes.Video AndAlso Not tcQuestionTypes.TabPages.Contains(tpVideo) Then
                        tcQuestionTypes.TabPages.Add(tpVideo)
                    ElseIf customColumn.SettingValueType <> SettingValueTypes.Video AndAlso tcQuestionTypes.TabPages.Contains(tpVideo) Then
                        tcQuestionTypes.TabPages.Remove(tpVideo)
                    End If
                    If customColumn.SettingValueType = SettingValueTypes.WebViewer AndAlso Not tcQuestionTypes.TabPages.Contains(tpWebViewer) Then
                        tcQuestionTypes.TabPages.Add(tpWebViewer)
                    ElseIf customColumn.SettingValueType <> SettingValueTypes.WebViewer AndAlso tcQuestionTypes.TabPages.Contains(tpWebViewer) Then
                        tcQuestionTypes.TabPages.Remove(tpWebViewer)
                    End If

                    ' Configure control states (based on selection)
                    Dim mappedToName As Boolean = customColumn.MappedColumn = CustomColumnMappedColumn.Firstname OrElse customColumn.MappedColumn = CustomColumnMappedColumn.Lastname
                    ' For name-mapped questions, the show, required, skip-answered, auto-populate
                    ' and decisions controls are all disabled. Video disables only auto-populate
                    ' and required. Their Checked values are left alone and SaveQuestion still
                    ' saves them.
                    If mappedToName Then
                        chkShow.Enabled = False
                        chkRequired.Enabled = False
                        chkSkipAnswered.Enabled = False
                        chkAutoPopulate.Enabled = False
                        btnDecisions.Enabled = False
                    ElseIf customColumn.SettingValueType = SettingValueTypes.Video Then
                        chkAutoPopulate.Enabled = False
                        chkRequired.Enabled = False
                    End If
                    ' Auto-proceed is visible only for Text and SingleSelectList, which overrides
                    ' the True set earlier. SaveQuestion saves its Checked value even while it is
                    ' hidden.
                    chkAutoProceed.Visible = (customColumn.SettingValueType = SettingValueTypes.Text OrElse
                            customColumn.SettingValueType = SettingValueTypes.SingleSelectList)
                Else
                    ' With no custom column, every page except tpGeneral is stripped. The loop
                    ' runs backwards so RemoveAt does not shift pages still to be visited. For
                    ' example, [General, Camera, Video] gives i=2 removes Video, i=1 removes
                    ' Camera, i=0 keeps General.
                    For i = tcQuestionTypes.TabPages.Count - 1 To 0 Step -1
                        If tcQuestionTypes.TabPages.Item(i) IsNot tpGeneral Then
                            tcQuestionTypes.TabPages.RemoveAt(i)
                        End If
                    Next
                End If
            Finally
                tcQuestionTypes.ResumeLayout()
            End Try

            ' Download and delete for the agreement file need a file name in txtAgreement.
            btnAgreementDownload.Enabled = Not String.IsNullOrWhiteSpace(txtAgreement.Text)
            btnAgreementDelete.Enabled = btnAgreementDownload.Enabled

            numPictureCountdown.Enabled = chkEnablePictureCountdown.Checked

            ' Edit needs a selected item whose Tag is a BDCustomColumnOptions. Because AndAlso
            ' short-circuits, SelectedIndices(0) is read only when something is selected. Up and
            ' Down build on Edit for the same reason. With 3 items and index 2 selected, Up is
            ' enabled (2 > 0) and Down is disabled (3 < 3 is false).
            btnCustomOptionEdit.Enabled = lstOptions.SelectedIndices.Count > 0 AndAlso TryCast(lstOptions.Items.Item(lstOptions.SelectedIndices(0)).Tag, BasicData.BDCustomColumnOptions) IsNot Nothing
            btnCustomOptionDelete.Enabled = btnCustomOptionEdit.Enabled
            btnCustomOptionUp.Enabled = btnCustomOptionEdit.Enabled AndAlso lstOptions.SelectedIndices(0) > 0
            btnCustomOptionDown.Enabled = btnCustomOptionEdit.Enabled AndAlso lstOptions.SelectedIndices(0) + 1 < lstOptions.Items.Count

            btnHereToSeeProfileEdit.Enabled = lstHereToSeeProfiles.SelectedIndices.Count > 0
            ' Delete stays disabled for the profile at index 0 as well as when nothing is
            ' selected. Selecting index 1 enables delete; selecting index 0 does not.
            btnHereToSeeProfileDelete.Enabled = btnHereToSeeProfileEdit.Enabled AndAlso lstHereToSeeProfiles.SelectedIndices(0) > 0
            btnHereToSeeProfileClone.Enabled = btnHereToSeeProfileEdit.Enabled

            ' The minutes spinner and its label need both ForceWatch and the "allow skip after
            ' minutes" box to be checked, because each Enabled value chains off the one before it.
            chkGuestVideoAllowSkipIfWatchedXMinutes.Enabled = chkGuestVideoForceWatch.Checked
            numGuestVideoMinutesToAllowSkip.Enabled = chkGuestVideoAllowSkipIfWatchedXMinutes.Enabled AndAlso chkGuestVideoAllowSkipIfWatchedXMinutes.Checked
            lblGuestVideoMinutes.Enabled = numGuestVideoMinutesToAllowSkip.Enabled
            chkGuestVideoAllowSkipIfAlreadyWatched.Enabled = chkGuestVideoForceWatch.Checked
            chkGuestVideoPlayImmediately.Enabled = chkGuestVideoAllowMediaControl.Checked
            numGuestVideoDaysUntilShownAgain.Enabled = chkGuestVideoDontShowIfWatchedRecently.Checked
            lblGuestVideoDays.Enabled = numGuestVideoDaysUntilShownAgain.Enabled

            btnVideoClear.Enabled = Not String.IsNullOrWhiteSpace(txtVideoLocation.Text)

            ' The URL box and the static-file controls follow the selected radio button. Download
            ' and delete also need a static file name to be present.
            txtWebPageViewerUrl.Enabled = rbWebPageViewerUrl.Checked
            txtWebPageViewerStaticFile.Enabled = rbWebPageViewerStaticFile.Checked
            btnWebPageViewerUpload.Enabled = rbWebPageViewerStaticFile.Checked
            btnWebPageViewerDownload.Enabled = rbWebPageViewerStaticFile.Checked AndAlso Not String.IsNullOrWhiteSpace(txtWebPageViewerStaticFile.Text)
            btnWebPageViewerDeleteFile.Enabled = btnWebPageViewerDownload.Enabled
        End If
    End Sub
#End Region

#Region "Saving"
    ''' <summary>
    ''' Builds two lists: properties scoped to the question and keyed by QuestionSys, and properties
    ''' scoped to the column and keyed by CustomColumnSys. Only the sections that match the current
    ''' column's type or mapping are filled. Both lists are saved, then copied into the in-memory
    ''' ExtendedProperties of CurrentQuestion and its CustomColumn. SaveQuestion calls this after
    ''' InsertUpdateQuestions, so the QuestionSys used here is whatever that call leaves on
    ''' CurrentQuestion.
    ''' </summary>
    Private Sub SaveExtendedProperties()
        Dim customColumnExtendedProperties As New List(Of BasicData.BDCustomColumnExtendedProperty)
        Dim questionExtendedProperties As New List(Of BasicData.BDQuestionExtendedProperty)
        If CurrentQuestion.CustomColumn.SettingValueType = SettingValueTypes.FileUpload Then
            ' The combo's SelectedItemTag holds a value that is stored as an Int32. The same
            ' pattern is used for the camera and signature upload types.
            BDExtendedPropertyValueEx.AddUpdateValue(questionExtendedProperties, CurrentQuestion.QuestionSys, ExtendedProperties.Filetype, Convert.ToInt32(cmbFileAcceptedOptions.SelectedItemTag))
        End If
        If CurrentQuestion.CustomColumn.SettingValueType = SettingValueTypes.Camera Then
            BDExtendedPropertyValueEx.AddUpdateValue(questionExtendedProperties, CurrentQuestion.QuestionSys, ExtendedProperties.Camera_EnableCameraCountdown, chkEnablePictureCountdown.Checked)
            BDExtendedPropertyValueEx.AddUpdateValue(questionExtendedProperties, CurrentQuestion.QuestionSys, ExtendedProperties.Camera_PictureCountdownSeconds, CInt(numPictureCountdown.Value))
            BDExtendedPropertyValueEx.AddUpdateValue(questionExtendedProperties, CurrentQuestion.QuestionSys, ExtendedProperties.Camera_PhotoUploadType, Convert.ToInt32(cmbGuestPictureExistOptions.SelectedItemTag))
        End If

        If CurrentQuestion.CustomColumn.MappedColumn = CustomColumnMappedColumn.Lastname OrElse CurrentQuestion.CustomColumn.MappedColumn = CustomColumnMappedColumn.Firstname Then
            BDExtendedPropertyValueEx.AddUpdateValue(questionExtendedProperties, CurrentQuestion.QuestionSys, ExtendedProperties.ContactName_EnableNameSearch, chkNameSearchEnabled.Checked)
            BDExtendedPropertyValueEx.AddUpdateValue(questionExtendedProperties, CurrentQuestion.QuestionSys, ExtendedProperties.ContactName_SplitNameField, chkSplitNameField.Checked)
        End If
        If CurrentQuestion.CustomColumn.MappedColumn = CustomColumnMappedColumn.Company Then
            BDExtendedPropertyValueEx.AddUpdateValue(questionExtendedProperties, CurrentQuestion.QuestionSys, ExtendedProperties.CompanyField_EnableCompanySearch, chkCompanySearchEnabled.Checked)
        End If
        If CurrentQuestion.CustomColumn.MappedColumn = CustomColumnMappedColumn.GuestHereToSee Then
            ' The default profile is the first checked item's id, or Nothing when no item is
            ' checked.
            Dim guestHereToSeeProfileSys As Integer? = Nothing
            If lstHereToSeeProfiles.CheckedItems.Count > 0 Then
                guestHereToSeeProfileSys = DirectCast(lstHereToSeeProfiles.CheckedItems(0).Tag, BDGuestHereToSeeProfile).GuestHereToSeeProfileSys
            End If
            BDExtendedPropertyValueEx.AddUpdateValue(questionExtendedProperties, CurrentQuestion.QuestionSys, ExtendedProperties.HereToSee_DefaultProfile, guestHereToSeeProfileSys)
        End If
        If CurrentQuestion.CustomColumn.SettingValueType = SettingValueTypes.Signature Then
            BDExtendedPropertyValueEx.AddUpdateValue(questionExtendedProperties, CurrentQuestion.QuestionSys, ExtendedProperties.SignatureOptions_PhotoUploadType, Convert.ToInt32(cmbSignatureExistOptions.SelectedItemTag))
        End If
        If CurrentQuestion.CustomColumn.SettingValueType = SettingValueTypes.Video Then
            BDExtendedPropertyValueEx.AddUpdateValue(questionExtendedProperties, CurrentQuestion.QuestionSys, ExtendedProperties.GuestVideo_ForceWatch, chkGuestVideoForceWatch.Checked)
            BDExtendedPropertyValueEx.AddUpdateValue(questionExtendedProperties, CurrentQuestion.QuestionSys, ExtendedProperties.GuestVideo_AllowToSkipIfWatchedMinutes, chkGuestVideoAllowSkipIfWatchedXMinutes.Checked)
            BDExtendedPropertyValueEx.AddUpdateValue(questionExtendedProperties, CurrentQuestion.QuestionSys, ExtendedProperties.GuestVideo_MinutesWatchedToAllowSkip, CInt(numGuestVideoMinutesToAllowSkip.Value))
            BDExtendedPropertyValueEx.AddUpdateValue(questionExtendedProperties, CurrentQuestion.QuestionSys, ExtendedProperties.GuestVideo_AllowToSkipIfAlreadyWatched, chkGuestVideoAllowSkipIfAlreadyWatched.Checked)
            BDExtendedPropertyValueEx.AddUpdateValue(questionExtendedProperties, CurrentQuestion.QuestionSys, ExtendedProperties.GuestVideo_AllowMediaControl, chkGuestVideoAllowMediaControl.Checked)
            BDExtendedPropertyValueEx.AddUpdateValue(questionExtendedProperties, CurrentQuestion.QuestionSys, ExtendedProperties.GuestVideo_PlayImmediately, chkGuestVideoPlayImmediately.Checked)
            BDExtendedPropertyValueEx.AddUpdateValue(questionExtendedProperties, CurrentQuestion.QuestionSys, ExtendedProperties.GuestVideo_PlayFullscreen, chkGuestVideoPlayFullscreen.Checked)
            BDExtendedPropertyValueEx.AddUpdateValue(questionExtendedProperties, CurrentQuestion.QuestionSys, ExtendedProperties.GuestVideo_AutoProgressPageOnCompletion, chkGuestVideoAutoProgressPageOnCompletion.Checked)
            BDExtendedPropertyValueEx.AddUpdateValue(questionExtendedProperties, CurrentQuestion.QuestionSys, ExtendedProperties.GuestVideo_DontShowIfWatchedRecently, chkGuestVideoDontShowIfWatchedRecently.Checked)
            BDExtendedPropertyValueEx.AddUpdateValue(questionExtendedProperties, CurrentQuestion.QuestionSys, ExtendedProperties.GuestVideo_DontShowIfWatchedRecently_Days, CInt(numGuestVideoDaysUntilShownAgain.Value))
        End If

        If CurrentQuestion.CustomColumn.SettingValueType = SettingValueTypes.WebViewer Then
            ' IIf evaluates both branches and returns Object, so CType brings it back to
            ' WebPageViewerUrlMode before it is stored as an integer. Web viewer settings are
            ' keyed by CustomColumnSys rather than by the question. The URL text is saved even in
            ' static-file mode.
            Dim type = CType(IIf(rbWebPageViewerUrl.Checked, WebPageViewerUrlMode.Url, WebPageViewerUrlMode.StaticFileLocation), WebPageViewerUrlMode)
            BDExtendedPropertyValueEx.AddUpdateValue(customColumnExtendedProperties, CurrentQuestion.CustomColumnSys, ExtendedProperties.WebPageViewer_UrlMode, CInt(type))
            BDExtendedPropertyValueEx.AddUpdateValue(customColumnExtendedProperties, CurrentQuestion.CustomColumnSys, ExtendedProperties.WebPageViewer_Url, txtWebPageViewerUrl.Text)
        End If

        ' The database writes come before the in-memory copy. If a save throws, the cached objects
        ' stay unchanged and the exception propagates to cmdSave_Click.
        Main.daBoard.SaveExtendedPropertiesValues(customColumnExtendedProperties)
        Main.daBoard.SaveExtendedPropertiesValues(questionExtendedProperties)
        For Each prop In customColumnExtendedProperties
            BDExtendedPropertyValueEx.AddUpdateRawValue(CurrentQuestion.CustomColumn.ExtendedProperties, prop.CustomColumnSys, prop.ExtendedProperty, prop.Value)
        Next
        For Each prop In questionExtendedProperties
            BDExtendedPropertyValueEx.AddUpdateRawValue(CurrentQuestion.ExtendedProperties, prop.QuestionSys, prop.ExtendedProperty, prop.Value)
        Next
    End Sub

    ''' <summary>
    ''' Creates a new BDQuestion when none is loaded, copies the control values onto it and saves
    ''' the record. Extended properties and option order are saved afterwards, so they can use the
    ''' question's key.
    ''' </summary>
    Private Sub SaveQuestion()
        Dim customColumn = CurrentCustomColumn
        If CurrentQuestion Is Nothing Then
            CurrentQuestion = New BasicData.BDQuestion()
            CurrentQuestion.DateCreated = Date.Now
            CurrentQuestion.CurrentValue = True
            CurrentQuestion.CustomColumnSys = customColumn.CustomColumnSys
            CurrentQuestion.CustomColumn = customColumn
            CurrentQuestion.QuestionProfileSys = CurrentQuestionProfileSys

            ' Put new questions at the end of the list
            If Questions.Count > 0 Then
                CurrentQuestion.DisplayOrder = Questions.Count + 1
            End If
        End If
        CurrentQuestion.QuestionText = txtQuestion.Text
        ' The options caption is kept only for a single-select list with non-blank text; in every
        ' other case it is cleared.
        If customColumn.SettingValueType = SettingValueTypes.SingleSelectList AndAlso Not String.IsNullOrWhiteSpace(txtOptionCaption.Text) Then
            CurrentQuestion.OptionsCaption = txtOptionCaption.Text
        Else
            CurrentQuestion.OptionsCaption = Nothing
        End If

        CurrentQuestion.AutoProceed = chkAutoProceed.Checked
        CurrentQuestion.AutoPopulate = chkAutoPopulate.Checked
        CurrentQuestion.SkipAnswered = chkSkipAnswered.Checked
        CurrentQuestion.DisplayQuestion = chkShow.Checked
        CurrentQuestion.Required = chkRequired.Checked
        CurrentQuestion.TextAlignment = Convert.ToInt32(cmbTextAlignment.SelectedItemTag)
        ' defaultValue is converted to its database form for the column's value type.
        ' cmdSave_Click already ran the same conversion, so a bad value is reported before
        ' anything is written.
        If Not String.IsNullOrEmpty(defaultValue) Then
            CurrentQuestion.DefaultValue = Main.ConvertCustomColumnValueToDBType(customColumn.SettingValueType, defaultValue, customColumn.AutoAccountForTimezone)
        Else
            CurrentQuestion.DefaultValue = Nothing
        End If

        Main.daBoard.InsertUpdateQuestions(New BasicData.BDQuestion() {CurrentQuestion})

        SaveExtendedProperties()

        If customColumn.SettingValueType = SettingValueTypes.SingleSelectList Then
            SaveCustomColumnOptionsOrder()
        End If
    End Sub

    ''' <summary>
    ''' Renumbers the options from 1 in ListView order and updates each tag's DisplayOrder in
    ''' memory. It then sends matching lists of ids and orders. Items [B, A, C] become B=1, A=2,
    ''' C=3.
    ''' </summary>
    Private Sub SaveCustomColumnOptionsOrder()
        Dim customColumnOptionSysArray As New List(Of Integer)
        Dim customColumnOptionOrderArray As New List(Of Integer)
        Dim index As Integer = 0
        For Each item As ListViewItem In lstOptions.Items
            Dim customColumnOptions = DirectCast(item.Tag, BasicData.BDCustomColumnOptions)
            index += 1
            customColumnOptions.DisplayOrder = index
            customColumnOptionSysArray.Add(customColumnOptions.CustomColumnOptionSys)
            customColumnOptionOrderArray.Add(customColumnOptions.DisplayOrder.Value)
        Next
        Main.daBoard.UpdateCustomColumnOptionSortOrder(CurrentCustomColumn.OrganizationSys, customColumnOptionSysArray, customColumnOptionOrderArray)
    End Sub
#End Region

#Region "Buttons"
    ''' <summary>
    ''' Returns to the admin form, creating one if none exists, and closes this editor.
    ''' cmdSave_Click also calls it after a successful save. The inner Try only logs failures while
    ''' refreshing the admin form, so this form still closes.
    ''' </summary>
    Private Sub cmdCancel_Click(sender As Object, e As EventArgs) Handles cmdCancel.Click
        Try
            If Main.AdminForm IsNot Nothing Then
                Try
                    Main.AdminForm.Show()
                    ' QuestionSys > 0 marks a saved question. Only then is the guest questions tab
                    ' reloaded with that question passed in.
                    If CurrentQuestion IsNot Nothing AndAlso CurrentQuestion.QuestionSys > 0 Then
                        Main.AdminForm.LoadGuestQuestionsTab(CurrentQuestion.QuestionSys, True)
                    End If
                    Main.AdminForm.SelectTabPage(frmAdmin.AdminTabPages.GuestQuestions)
                    Main.AdminForm.Activate()
                Catch ex As Exception
                    Main.Log.WriteLine(ex)
                End Try
            Else
                Main.AdminForm = New frmAdmin
                Main.AdminForm.Show()
                Main.AdminForm.SelectTabPage(frmAdmin.AdminTabPages.GuestQuestions)
                Main.AdminForm.Activate()
            End If
            ' The form is closed before Main's reference to it is cleared.
            Me.Close()
            Main.AddEditGuestQuestion = Nothing
        Catch ex As Exception
            Main.Log.WriteLine(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Each check runs only when its tab is shown. A failure sets lblError, selects the offending
    ''' tab, restores the cursor and exits without saving. The type-tab checks read customColumn
    ''' only after confirming the tab is present; HandleControlStates adds those tabs only when a
    ''' custom column exists.
    ''' </summary>
    Private Sub cmdSave_Click(sender As Object, e As EventArgs) Handles cmdSave.Click
        Try
            Cursor.Current = Cursors.WaitCursor
            lblError.Text = ""

            ' Handle validation errors
            Dim customColumn = CurrentCustomColumn
            If tcQuestionTypes.TabPages.Contains(tpGeneral) Then
                If customColumn Is Nothing Then
                    lblError.Text = "Custom Field is required."
                    tcQuestionTypes.SelectedTab = tpGeneral
                    Cursor.Current = Cursors.Default
                    Exit Sub
                End If
                If txtQuestion.Text = "" Then
                    lblError.Text = "Question is required."
                    tcQuestionTypes.SelectedTab = tpGeneral
                    Cursor.Current = Cursors.Default
                    Exit Sub
                End If
            End If
            ' The agreement file, like the video below, is required only while the question is set
            ' to be shown.
            If tcQuestionTypes.TabPages.Contains(tpAgreement) AndAlso customColumn.SettingValueType = SettingValueTypes.FileUpload AndAlso
                    String.IsNullOrWhiteSpace(txtAgreement.Text) AndAlso chkShow.Checked Then
                lblError.Text = "File is required."
                tcQuestionTypes.SelectedTab = tpAgreement
                Cursor.Current = Cursors.Default
                Exit Sub
            End If
            If tcQuestionTypes.TabPages.Contains(tpCustomOptions) AndAlso customColumn.SettingValueType = SettingValueTypes.SingleSelectList AndAlso lstOptions.Items.Count = 0 Then
                lblError.Text = "Option list is required. Please at least enter one option."
                tcQuestionTypes.SelectedTab = tpCustomOptions
                Cursor.Current = Cursors.Default
                Exit Sub
            End If
            If tcQuestionTypes.TabPages.Contains(tpHereToSee) AndAlso customColumn.MappedColumn = CustomColumnMappedColumn.GuestHereToSee Then
                If lstHereToSeeProfiles.Items.Count = 0 Then
                    lblError.Text = "Here to see profile is required. Please at least enter one profile."
                    tcQuestionTypes.SelectedTab = tpHereToSee
                    Cursor.Current = Cursors.Default
                    Exit Sub
                ElseIf lstHereToSeeProfiles.CheckedIndices.Count = 0 OrElse Not lstHereToSeeProfiles.Items.Contains(lstHereToSeeProfiles.Items(lstHereToSeeProfiles.CheckedIndices(0))) Then
                    lblError.Text = "You must select a default profile."
                    tcQuestionTypes.SelectedTab = tpHereToSee
                    Cursor.Current = Cursors.Default
                    Exit Sub
                End If
            End If
            If tcQuestionTypes.TabPages.Contains(tpVideo) AndAlso customColumn.SettingValueType = SettingValueTypes.Video AndAlso
                        String.IsNullOrWhiteSpace(txtVideoLocation.Text) AndAlso chkShow.Checked Then
                lblError.Text = "Video file is required."
                tcQuestionTypes.SelectedTab = tpVideo
                Cursor.Current = Cursors.Default
                Exit Sub
            End If
            If tcQuestionTypes.TabPages.Contains(tpWebViewer) AndAlso customColumn.SettingValueType = SettingValueTypes.WebViewer AndAlso
                        chkShow.Checked Then
                ' Only the mode picked by the radio button must have a value; the other box may be
                ' blank.
                If (rbWebPageViewerStaticFile.Checked AndAlso String.IsNullOrWhiteSpace(txtWebPageViewerStaticFile.Text)) OrElse
                            (rbWebPageViewerUrl.Checked AndAlso String.IsNullOrWhiteSpace(txtWebPageViewerUrl.Text)) Then
                    lblError.Text = "Web page is required."
                    tcQuestionTypes.SelectedTab = tpWebViewer
                    Cursor.Current = Cursors.Default
                    Exit Sub
                End If
            End If

            ' This trial conversion discards its result. It only surfaces a conversion error
            ' before SaveQuestion writes anything.
            Try
                If Not String.IsNullOrEmpty(defaultValue) Then
                    Main.ConvertCustomColumnValueToDBType(customColumn.SettingValueType, defaultValue, customColumn.AutoAccountForTimezone)
                End If
            Catch ex As Exception
                AdvMessageBox.Show(ex)
                Exit Sub
            End Try

            Try
                ' On success, guest questions are flagged for reload and cmdCancel_Click navigates
                ' back. On failure the error is shown and the form stays open with the user's
                ' edits.
                SaveQuestion()
                ' flag guest questions to be reloaded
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
#End Region
End Class
