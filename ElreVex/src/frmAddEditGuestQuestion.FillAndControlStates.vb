' Loads a saved guest question into the form's controls and keeps those controls, and the
' question-type tabs, consistent with the chosen custom column. FillFormWithQuestionData copies
' CurrentQuestion and its extended properties into checkboxes, combos, numeric inputs and lists.
' Each type-specific section runs only when the question's custom column has the matching value
' type or mapped column. HandleControlStates recomputes Enabled, Visible and tab membership from
' the current control values and CurrentCustomColumn, and exits until FormLoaded is set. Both
' methods share CurrentQuestion, CurrentQuestionSys and the control values rather than passing
' data to each other.
Imports DAEIOBoard.BasicData
Imports DAEIOBoard.BasicData.BDExtendedPropertyValueEx

Partial Public Class frmAddEditGuestQuestion
    Inherits System.Windows.Forms.Form

#Region "Current Question/Question Type Properties"
    ''' <summary>
    ''' Requires CurrentQuestion and its CustomColumn to be set, because CustomColumn members are
    ''' read below without a null check. Sections for unrelated question types are left untouched.
    ''' </summary>
    Private Sub FillFormWithQuestionData()
        ' The raw default string is kept in the form-level field. It is reused below: parsed as an
        ' option id for CustomOption questions and shown as the video location for Video
        ' questions.
        defaultValue = CurrentQuestion.DefaultValue

        ' Fills the custom column selector, passing the question's column key, before any
        ' type-specific control is set.
        FillCustomColumnCombo(CurrentQuestion.CustomColumnSys)

        ' IIf evaluates both branches and returns Object, which is converted back to String on
        ' assignment; a null question text shows as an empty box.
        txtQuestion.Text = IIf(CurrentQuestion.QuestionText IsNot Nothing, CurrentQuestion.QuestionText, "")

        ' Selection is by tag; when no item carries this tag, SelectedItem stays Nothing and the
        ' fallback below picks the first item.
        cmbTextAlignment.SelectedItemTag = CurrentQuestion.TextAlignment

        'If for some reason, we don't have a text alignment set combo.SelectedIndex = index of Left.  We'll default to the first item
        If cmbTextAlignment.SelectedItem Is Nothing AndAlso cmbTextAlignment.Items.Count > 0 Then
            cmbTextAlignment.SelectedIndex = 0
        End If

        chkAutoProceed.Checked = CurrentQuestion.AutoProceed
        chkAutoPopulate.Checked = CurrentQuestion.AutoPopulate
        chkSkipAnswered.Checked = CurrentQuestion.SkipAnswered

        chkShow.Checked = CurrentQuestion.DisplayQuestion
        chkRequired.Checked = CurrentQuestion.Required
        chkShowToFirstPreReg.Checked = CurrentQuestion.ShowToFirstPreReg

        intHoursToSkip.Value = CurrentQuestion.HoursToSkip
        intDaysToSkip.Value = CurrentQuestion.DaysToSkip
        ' Derived from the two skip values rather than stored, e.g. 0 hours and 2 days checks the
        ' box, while 0 and 0 leaves it unchecked.
        chkRenewAnswerAfter.Checked = (intHoursToSkip.Value > 0) OrElse (intDaysToSkip.Value > 0)

        chkRequireTemperature.Checked = CurrentQuestion.RequiresTemperature
        chkHideOnPrereg.Checked = CurrentQuestion.HideOnPrereg
        chkRequireOnPrereg.Checked = CurrentQuestion.RequireOnPrereg

        AfterLoadingCustomColumnFile(CurrentQuestion.CustomColumn)

        ' The file-acceptance mode is stored as an Integer extended property and matched against
        ' combo tags. A value with no matching tag falls back to the first entry.
        If CurrentQuestion.CustomColumn.SettingValueType = DAEIOBoard.SettingValueTypes.File Then
            cmbFileAcceptedOptions.SelectedItemTag = GetValue(Of Integer)(CurrentQuestion.ExtendedProperties, DAEIOBoard.ExtendedProperties.FileExtensionsMode)

            If cmbFileAcceptedOptions.SelectedItem Is Nothing AndAlso cmbFileAcceptedOptions.Items.Count > 0 Then
                cmbFileAcceptedOptions.SelectedIndex = 0
            End If
        End If

        If CurrentQuestion.CustomColumn.SettingValueType = DAEIOBoard.SettingValueTypes.Picture Then
            chkEnablePictureCountdown.Checked = GetValue(Of Boolean)(CurrentQuestion.ExtendedProperties, DAEIOBoard.ExtendedProperties.EnablePictureCountdown)
            Dim pictureCountdownVal As Integer = GetValue(Of Integer)(CurrentQuestion.ExtendedProperties, DAEIOBoard.ExtendedProperties.PictureCountdownValue)
            ' Out-of-range stored values are ignored, leaving the control at its current value.
            ' For example, a stored 0 with a Minimum of 1 is skipped instead of being assigned.
            If pictureCountdownVal >= numPictureCountdown.Minimum AndAlso pictureCountdownVal <= numPictureCountdown.Maximum Then
                numPictureCountdown.Value = pictureCountdownVal
            End If

            ' Same tag-then-first-item fallback as the file-acceptance combo above.
            cmbGuestPictureExistOptions.SelectedItemTag = GetValue(Of Integer)(CurrentQuestion.ExtendedProperties, DAEIOBoard.ExtendedProperties.GuestPictureExistWarningMode)
            If cmbGuestPictureExistOptions.SelectedItem Is Nothing AndAlso cmbGuestPictureExistOptions.Items.Count > 0 Then
                cmbGuestPictureExistOptions.SelectedIndex = 0
            End If
        End If

        If CurrentQuestion.CustomColumn.MappedColumn = DAEIOBoard.CustomColumnMappedColumn.FirstName OrElse CurrentQuestion.CustomColumn.MappedColumn = DAEIOBoard.CustomColumnMappedColumn.LastName Then
            ' Both name settings apply only to questions mapped to first or last name; each
            ' checkbox takes the stored Boolean as read.
            chkNameSearchEnabled.Checked = GetValue(Of Boolean)(CurrentQuestion.ExtendedProperties, DAEIOBoard.ExtendedProperties.DisableNameSearchForQuestion)
            chkSplitNameField.Checked = GetValue(Of Boolean)(CurrentQuestion.ExtendedProperties, DAEIOBoard.ExtendedProperties.SplitNameFieldForQuestion)
        End If

        If CurrentQuestion.CustomColumn.MappedColumn = DAEIOBoard.CustomColumnMappedColumn.CompanyName Then
            chkCompanySearchEnabled.Checked = GetValue(Of Boolean)(CurrentQuestion.ExtendedProperties, DAEIOBoard.ExtendedProperties.DisableCompanySearchForQuestion)
        End If

        If CurrentQuestion.CustomColumn.SettingValueType = DAEIOBoard.SettingValueTypes.CustomOption Then
            ' Options caption is only loaded for CustomOption questions; other types leave the box
            ' unchanged.
            txtOptionCaption.Text = IIf(CurrentQuestion.OptionsCaption IsNot Nothing, CurrentQuestion.OptionsCaption, "")
            Dim defaultId As Integer? = Nothing
            ' For option questions, the default value holds the id of the preselected option. For
            ' example, "12" gives 12, while blank or "abc" leaves defaultId as Nothing, so no
            ' option is marked.
            If Not String.IsNullOrWhiteSpace(CurrentQuestion.DefaultValue) Then
                Dim tmpDefaultId As Integer
                If Integer.TryParse(CurrentQuestion.DefaultValue, tmpDefaultId) Then
                    defaultId = tmpDefaultId
                End If
            End If

            ' The list must be filled before SetCheckedCustomColumnOption runs, because marking
            ' the default needs the option items to exist.
            FillOptionsList()

            SetCheckedCustomColumnOption(defaultId)
        End If

        If CurrentQuestion.CustomColumn.MappedColumn = DAEIOBoard.CustomColumnMappedColumn.HereToSee Then
            ' The selected profile key is read as a nullable Integer and handed to the list
            ' filler, which receives Nothing when no value is produced.
            Dim valueJson = GetValue(Of Integer?)(CurrentQuestion.ExtendedProperties, DAEIOBoard.ExtendedProperties.GuestHereToSeeProfileSys)

            FillHereToSeeProfilesList(valueJson)
        End If

        If CurrentQuestion.CustomColumn.SettingValueType = DAEIOBoard.SettingValueTypes.Signature Then
            cmbSignatureExistOptions.SelectedItemTag = GetValue(Of Integer)(CurrentQuestion.ExtendedProperties, DAEIOBoard.ExtendedProperties.GuestSignatureExistWarningMode)
            If cmbSignatureExistOptions.SelectedItem Is Nothing AndAlso cmbSignatureExistOptions.Items.Count > 0 Then
                cmbSignatureExistOptions.SelectedIndex = 0
            End If
        End If

        If CurrentQuestion.CustomColumn.SettingValueType = DAEIOBoard.SettingValueTypes.Video Then
            ' Video questions store the video location in DefaultValue, not in an extended
            ' property.
            txtVideoLocation.Text = IIf(Not String.IsNullOrWhiteSpace(CurrentQuestion.DefaultValue), CurrentQuestion.DefaultValue, "")

            chkGuestVideoForceWatch.Checked = GetValue(Of Boolean)(CurrentQuestion.ExtendedProperties, DAEIOBoard.ExtendedProperties.ForceWatchVideoToProgressPage)
            chkGuestVideoAllowSkipIfWatchedXMinutes.Checked = GetValue(Of Boolean)(CurrentQuestion.ExtendedProperties, DAEIOBoard.ExtendedProperties.ForceWatchAllowSkipIfWatchedXMinutes)
            Dim guestVideoMinutesToAllowSkip As Integer = GetValue(Of Integer)(CurrentQuestion.ExtendedProperties, DAEIOBoard.ExtendedProperties.ForceWatchMinutesAllowSkip)
            ' Same range guard as the picture countdown: values outside the control's Minimum and
            ' Maximum are not assigned.
            If guestVideoMinutesToAllowSkip >= numGuestVideoMinutesToAllowSkip.Minimum AndAlso guestVideoMinutesToAllowSkip <= numGuestVideoMinutesToAllowSkip.Maximum Then
                numGuestVideoMinutesToAllowSkip.Value = guestVideoMinutesToAllowSkip
            End If
            chkGuestVideoAllowSkipIfAlreadyWatched.Checked = GetValue(Of Boolean)(CurrentQuestion.ExtendedProperties, DAEIOBoard.ExtendedProperties.ForceWatchAllowSkipIfAlreadyWatched)
            chkGuestVideoAllowMediaControl.Checked = GetValue(Of Boolean)(CurrentQuestion.ExtendedProperties, DAEIOBoard.ExtendedProperties.AllowMediaControl)
            chkGuestVideoPlayImmediately.Checked = GetValue(Of Boolean)(CurrentQuestion.ExtendedProperties, DAEIOBoard.ExtendedProperties.AutoPlayMediaAfterLaunch)
            chkGuestVideoPlayFullscreen.Checked = GetValue(Of Boolean)(CurrentQuestion.ExtendedProperties, DAEIOBoard.ExtendedProperties.VideoPlayFullscreen)
            chkGuestVideoAutoProgressPageOnCompletion.Checked = GetValue(Of Boolean)(CurrentQuestion.ExtendedProperties, DAEIOBoard.ExtendedProperties.AutoProgressPageOnVideoCompletion)
            chkGuestVideoDontShowIfWatchedRecently.Checked = GetValue(Of Boolean)(CurrentQuestion.ExtendedProperties, DAEIOBoard.ExtendedProperties.ForceWatchIfNotWatchedInLastXDays)
            ' Same range guard applies to the days-until-shown-again value.
            Dim guestVideoDaysUntilShownAgain As Integer = GetValue(Of Integer)(CurrentQuestion.ExtendedProperties, DAEIOBoard.ExtendedProperties.ForceWatchDaysUntilVideoShownAgain)
            If guestVideoDaysUntilShownAgain >= numGuestVideoDaysUntilShownAgain.Minimum AndAlso guestVideoDaysUntilShownAgain <= numGuestVideoDaysUntilShownAgain.Maximum Then
                numGuestVideoDaysUntilShownAgain.Value = guestVideoDaysUntilShownAgain
            End If
        End If

        If CurrentQuestion.CustomColumn.SettingValueType = DAEIOBoard.SettingValueTypes.WebPageViewer Then
            ' The web page viewer settings are read from the custom column's own extended
            ' properties, not the question's, so they follow the column. If urlMode matches
            ' neither mode, both radio buttons end up unchecked.
            Dim urlMode = GetValue(Of DAEIOBoard.WebPageViewerUrlMode)(CurrentQuestion.CustomColumn.ExtendedProperties, DAEIOBoard.ExtendedProperties.WebPageViewerMode)
            rbWebPageViewerUrl.Checked = urlMode = DAEIOBoard.WebPageViewerUrlMode.Url
            rbWebPageViewerStaticFile.Checked = urlMode = DAEIOBoard.WebPageViewerUrlMode.StaticFile
            Dim webPageUrl = GetValue(Of String)(CurrentQuestion.CustomColumn.ExtendedProperties, DAEIOBoard.ExtendedProperties.WebPageViewerUrl)
            txtWebPageViewerUrl.Text = IIf(Not String.IsNullOrWhiteSpace(webPageUrl), webPageUrl, "")
        End If
    End Sub
#End Region
#Region "Handle Control States"
    ''' <summary>
    ''' Recomputes every state from scratch on each call. It first enables the common controls, then
    ''' applies column-specific restrictions, so locks from a previously selected column do not
    ''' linger. It reads checkbox values, which may have been set by FillFormWithQuestionData.
    ''' </summary>
    Public Sub HandleControlStates()
        If Not FormLoaded Then
            Exit Sub
        End If

        ' A zero or negative key is normalised to Nothing, so the form treats it as a new
        ' question: translations and decisions are disabled and the custom column can still be
        ' chosen. A key that is already Nothing makes the comparison Nothing, which If treats as
        ' False.
        If CurrentQuestionSys <= 0 Then
            CurrentQuestionSys = Nothing
        End If

        chkShow.Enabled = True
        chkRequired.Enabled = True
        chkAutoPopulate.Enabled = True
        ' Skip-answered only makes sense with auto-populate on, so it follows that checkbox.
        chkSkipAnswered.Enabled = chkAutoPopulate.Checked

        chkHideOnPrereg.Enabled = True

        chkRequireOnPrereg.Enabled = True
        chkShowToFirstPreReg.Enabled = True
        chkRenewAnswerAfter.Enabled = True
        intDaysToSkip.Enabled = True
        intHoursToSkip.Enabled = True
        lblDays.Enabled = True
        lblHrs.Enabled = True
        chkAutoProceed.Visible = True
        btnOpenManageTranslations.Enabled = CurrentQuestionSys IsNot Nothing
        btnDecisions.Enabled = CurrentQuestionSys IsNot Nothing

        ' The custom column can be chosen only for a new question; once saved, the column is
        ' fixed.
        cmbCustomFields.Enabled = CurrentQuestionSys Is Nothing

        ' The default-value panel and its label show only when some control has been placed in it.
        pnlDefaultValue.Visible = pnlDefaultValue.Controls.Count > 0
        lblDefaultValue.Visible = pnlDefaultValue.Visible
        Dim CurrentCustomColumn = Me.CurrentCustomColumn

        ' Layout is suspended while tab pages are added and removed, and Finally resumes it even
        ' if an exception is thrown.
        tcQuestionTypes.SuspendLayout()
        Try

            If CurrentCustomColumn IsNot Nothing Then
                If CurrentCustomColumn.SettingValueType = DAEIOBoard.SettingValueTypes.File Then
                    ' Add appends at the end, so a page already present keeps its place while a
                    ' newly shown page goes after the existing ones. Each page below follows the
                    ' same add-if-missing, remove-if-present pattern keyed on the column's type or
                    ' mapping.
                    If Not tcQuestionTypes.TabPages.Contains(tpAgreement) Then
                        tcQuestionTypes.TabPages.Add(tpAgreement)
                    End If
                Else
                    If tcQuestionTypes.TabPages.Contains(tpAgreement) Then
                        tcQuestionTypes.TabPages.Remove(tpAgreement)
                    End If
                End If

                If CurrentCustomColumn.SettingValueType = DAEIOBoard.SettingValueTypes.Picture Then
                    If Not tcQuestionTypes.TabPages.Contains(tpCamera) Then
                        tcQuestionTypes.TabPages.Add(tpCamera)
                    End If
                Else
                    If tcQuestionTypes.TabPages.Contains(tpCamera) Then
                        tcQuestionTypes.TabPages.Remove(tpCamera)
                    End If
                End If

                Dim showContactNameTab As Boolean = CurrentCustomColumn.MappedColumn = DAEIOBoard.CustomColumnMappedColumn.FirstName OrElse CurrentCustomColumn.MappedColumn = DAEIOBoard.CustomColumnMappedColumn.LastName
                If showContactNameTab Then
                    If Not tcQuestionTypes.TabPages.Contains(tpContactName) Then
                        tcQuestionTypes.TabPages.Add(tpContactName)
                    End If
                Else
                    If tcQuestionTypes.TabPages.Contains(tpContactName) Then
                        tcQuestionTypes.TabPages.Remove(tpContactName)
                    End If
                End If

                If CurrentCustomColumn.MappedColumn = DAEIOBoard.CustomColumnMappedColumn.CompanyName Then
                    If Not tcQuestionTypes.TabPages.Contains(tpCompany) Then
                        tcQuestionTypes.TabPages.Add(tpCompany)
                    End If
                Else
                    If tcQuestionTypes.TabPages.Contains(tpCompany) Then
                        tcQuestionTypes.TabPages.Remove(tpCompany)
                    End If
                End If

                If CurrentCustomColumn.SettingValueType = DAEIOBoard.SettingValueTypes.CustomOption Then
                    If Not tcQuestionTypes.TabPages.Contains(tpCustomOptions) Then
                        tcQuestionTypes.TabPages.Add(tpCustomOptions)
                    End If
                Else
                    If tcQuestionTypes.TabPages.Contains(tpCustomOptions) Then
                        tcQuestionTypes.TabPages.Remove(tpCustomOptions)
                    End If
                End If

                If CurrentCustomColumn.MappedColumn = DAEIOBoard.CustomColumnMappedColumn.HereToSee Then
                    If Not tcQuestionTypes.TabPages.Contains(tpHereToSee) Then
                        tcQuestionTypes.TabPages.Add(tpHereToSee)
                    End If
                Else
                    If tcQuestionTypes.TabPages.Contains(tpHereToSee) Then
                        tcQuestionTypes.TabPages.Remove(tpHereToSee)
                    End If
                End If

                If CurrentCustomColumn.SettingValueType = DAEIOBoard.SettingValueTypes.Signature Then
                    If Not tcQuestionTypes.TabPages.Contains(tpSignature) Then
                        tcQuestionTypes.TabPages.Add(tpSignature)
                    End If
                Else
                    If tcQuestionTypes.TabPages.Contains(tpSignature) Then
                        tcQuestionTypes.TabPages.Remove(tpSignature)
                    End If
                End If

                If CurrentCustomColumn.SettingValueType = DAEIOBoard.SettingValueTypes.Video Then
                    If Not tcQuestionTypes.TabPages.Contains(tpVideo) Then
                        tcQuestionTypes.TabPages.Add(tpVideo)
                    End If
                Else
                    If tcQuestionTypes.TabPages.Contains(tpVideo) Then
                        tcQuestionTypes.TabPages.Remove(tpVideo)
                    End If
                End If

                If CurrentCustomColumn.SettingValueType = DAEIOBoard.SettingValueTypes.WebPageViewer Then
                    If Not tcQuestionTypes.TabPages.Contains(tpWebViewer) Then
                        tcQuestionTypes.TabPages.Add(tpWebViewer)
                    End If
                Else
                    If tcQuestionTypes.TabPages.Contains(tpWebViewer) Then
                        tcQuestionTypes.TabPages.Remove(tpWebViewer)
                    End If
                End If


                ' First and last name fields are forced to be shown and required, overwriting the
                ' loaded values. Most other settings, including decisions and renew-after, are
                ' then locked.
                If CurrentCustomColumn.MappedColumn = DAEIOBoard.CustomColumnMappedColumn.FirstName OrElse CurrentCustomColumn.MappedColumn = DAEIOBoard.CustomColumnMappedColumn.LastName Then
                    chkShow.Checked = True
                    chkRequired.Checked = True
                    chkShow.Enabled = False
                    chkRequired.Enabled = False
                    chkSkipAnswered.Enabled = False
                    chkAutoPopulate.Enabled = False
                    btnDecisions.Enabled = False

                    chkHideOnPrereg.Enabled = False

                    chkRequireOnPrereg.Enabled = False

                    chkShowToFirstPreReg.Enabled = False

                    chkRenewAnswerAfter.Enabled = False

                    intDaysToSkip.Enabled = False
                    intHoursToSkip.Enabled = False
                    lblDays.Enabled = False
                    lblHrs.Enabled = False


                ElseIf CurrentCustomColumn.SettingValueType = DAEIOBoard.SettingValueTypes.Video Then
                    ' Video questions lock auto-populate and required but keep their current
                    ' Checked values.
                    chkAutoPopulate.Enabled = False
                    chkRequired.Enabled = False
                End If

                ' Auto-proceed is offered only for yes/no checkbox and custom option questions.
                If CurrentCustomColumn.SettingValueType = DAEIOBoard.SettingValueTypes.YesNoCheckBox OrElse CurrentCustomColumn.SettingValueType = DAEIOBoard.SettingValueTypes.CustomOption Then
                    chkAutoProceed.Visible = True
                Else
                    chkAutoProceed.Visible = False
                End If

                ' Require-temperature is shown only for temperature questions.
                If CurrentCustomColumn.SettingValueType = DAEIOBoard.SettingValueTypes.Temperature Then
                    chkRequireTemperature.Visible = True
                Else
                    chkRequireTemperature.Visible = False
                End If

            Else
                ' With no column selected, every page except the general one is removed. Iterating
                ' backwards keeps indices valid, because RemoveAt shifts later pages down.
                For i As Integer = tcQuestionTypes.TabPages.Count - 1 To 0 Step -1
                    If tcQuestionTypes.TabPages(i) IsNot tpGeneral Then
                        tcQuestionTypes.TabPages.RemoveAt(i)
                    End If
                Next

            End If
        Finally
            tcQuestionTypes.ResumeLayout()
        End Try

        ' Download and delete are available only when an agreement file name is present.
        btnAgreementDownload.Enabled = Not String.IsNullOrWhiteSpace(txtAgreement.Text)
        btnAgreementDelete.Enabled = btnAgreementDownload.Enabled

        numPictureCountdown.Enabled = chkEnablePictureCountdown.Checked

        ' Edit needs a selected row whose Tag is a BDCustomColumnOptions. Because AndAlso
        ' short-circuits, SelectedIndices(0) is never read when nothing is selected. For example,
        ' with 3 items and index 2 selected, Up is enabled and Down is not (2 + 1 < 3 is false).
        btnCustomOptionEdit.Enabled = lstOptions.SelectedIndices.Count > 0 AndAlso TryCast(lstOptions.Items(lstOptions.SelectedIndices(0)).Tag, BDCustomColumnOptions) IsNot Nothing
        btnCustomOptionDelete.Enabled = btnCustomOptionEdit.Enabled
        btnCustomOptionUp.Enabled = btnCustomOptionEdit.Enabled AndAlso lstOptions.SelectedIndices(0) > 0
        btnCustomOptionDown.Enabled = btnCustomOptionEdit.Enabled AndAlso lstOptions.SelectedIndices(0) + 1 < lstOptions.Items.Count

        btnHereToSeeProfileEdit.Enabled = lstHereToSeeProfiles.SelectedIndices.Count > 0
        ' The first profile (index 0) cannot be deleted, though it can be edited and cloned.
        btnHereToSeeProfileDelete.Enabled = btnHereToSeeProfileEdit.Enabled AndAlso lstHereToSeeProfiles.SelectedIndices(0) > 0
        btnHereToSeeProfileClone.Enabled = btnHereToSeeProfileEdit.Enabled

        ' Skip options depend on force-watch, and the minutes input further needs allow-skip
        ' checked. For example, if force-watch is unchecked, both the checkbox and the minutes
        ' input are disabled whatever allow-skip holds.
        chkGuestVideoAllowSkipIfWatchedXMinutes.Enabled = chkGuestVideoForceWatch.Checked
        numGuestVideoMinutesToAllowSkip.Enabled = chkGuestVideoAllowSkipIfWatchedXMinutes.Enabled AndAlso chkGuestVideoAllowSkipIfWatchedXMinutes.Checked
        lblGuestVideoMinutes.Enabled = numGuestVideoMinutesToAllowSkip.Enabled
        chkGuestVideoAllowSkipIfAlreadyWatched.Enabled = chkGuestVideoForceWatch.Checked
        ' Play-immediately is available only when media control is allowed.
        chkGuestVideoPlayImmediately.Enabled = chkGuestVideoAllowMediaControl.Checked
        numGuestVideoDaysUntilShownAgain.Enabled = chkGuestVideoDontShowIfWatchedRecently.Checked
        lblGuestVideoDays.Enabled = numGuestVideoDaysUntilShownAgain.Enabled

        btnVideoClear.Enabled = Not String.IsNullOrWhiteSpace(txtVideoLocation.Text)

        ' The URL box and the static file controls follow the radio buttons; download and delete
        ' also need a static file name to be present.
        txtWebPageViewerUrl.Enabled = rbWebPageViewerUrl.Checked
        txtWebPageViewerStaticFile.Enabled = rbWebPageViewerStaticFile.Checked
        btnWebPageViewerUpload.Enabled = rbWebPageViewerStaticFile.Checked
        btnWebPageViewerDownload.Enabled = rbWebPageViewerStaticFile.Checked AndAlso Not String.IsNullOrWhiteSpace(txtWebPageViewerStaticFile.Text)
        btnWebPageViewerDeleteFile.Enabled = btnWebPageViewerDownload.Enabled
    End Sub
#End Region
End Class
