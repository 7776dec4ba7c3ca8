' Loads the add/edit guest question form's controls, either from configured defaults for a new
' question or from an existing question's stored values. FillFormForNewQuestion reads every
' setting from BDExtendedProperties through GetDefaultValue with a fallback.
' FillFormWithQuestionData reads CurrentQuestion and applies only the sections that match the
' question column's SettingValueType or MappedColumn. Both paths start with FillCustomColumnCombo
' and reach FillOptionsList, which builds the options list from CurrentCustomColumn and checks the
' option that matches CurrentQuestion.DefaultValue. CorrectingResizedControls lines up controls by
' their neighbours' edges, and RunBWLoadFileAsync starts the file-loading worker or marks a rerun
' if it is already busy.
Imports DAEIOBoard.BasicData
Imports System.ComponentModel
Imports DAEIOBoard
Imports HelperLibrary

Partial Public Class frmAddEditGuestQuestion
    Inherits System.Windows.Forms.Form

#Region "Fill Controls"

    ''' <summary>
    ''' The fill methods below set SelectedItemTag on these combos and fall back to index 0 only
    ''' when the combo has items, so this must run before them.
    ''' </summary>
    Private Sub FillStaticControls()
        cmbTextAlignment.FillWithEnum(Of ContentAlignment)(ContentAlignment.TopLeft)
        cmbFileAcceptedOptions.FillWithEnum(Of FileAcceptedOptions)(FileAcceptedOptions.RequireEachTime)
        cmbGuestPictureExistOptions.FillWithEnum(Of GuestPictureExistsOptions)(GuestPictureExistsOptions.LoadIfOnFile)
        cmbSignatureExistOptions.FillWithEnum(Of SignatureExistOptions)(SignatureExistOptions.LoadIfOnFile)
    End Sub

    ''' <summary>
    ''' Each control in a row is placed from the Right edge of the control before it, plus the gap,
    ''' so a label that grew pushes its input along instead of overlapping it. Within a row the
    ''' order matters: the numeric box is moved first so the label after it reads the box's new
    ''' Right.
    ''' </summary>
    Private Sub CorrectingResizedControls()
        Dim spacing As Integer = 8

        numGuestVideoMinutesToAllowSkip.Left = chkGuestVideoAllowSkipIfWatchedXMinutes.Right + spacing
        lblGuestVideoMinutes.Left = numGuestVideoMinutesToAllowSkip.Right + spacing

        numGuestVideoDaysUntilShownAgain.Left = chkGuestVideoDontShowIfWatchedRecently.Right + spacing
        lblGuestVideoDays.Left = numGuestVideoDaysUntilShownAgain.Right + spacing

        txtVideoLocation.Left = lblVideoLocation.Right + spacing
        ' The text box fills the gap up to the browse button. For example, a label Right of 100
        ' gives Left 108, and a button Left of 400 gives Width 400 - 108 - 8 = 284.
        txtVideoLocation.Width = btnVideoBrowse.Left - txtVideoLocation.Left - spacing

        numPictureCountdown.Left = chkEnablePictureCountdown.Right + spacing
        cmbGuestPictureExistOptions.Left = lblGuestPictureExists.Right + spacing

        cmbSignatureExistOptions.Left = lblGuestSignatureExists.Right + spacing

        lstHereToSeeProfiles.AutoFitColumns()

        ' The default column takes a fifth of the list width, truncated by Int, and the name
        ' column takes the rest minus 40. A width of 503 gives 100 and 503 - 100 - 40 = 363.
        chCustomOptionDefault.Width = Int(lstOptions.Width / 5)
        chCustomOptionName.Width = lstOptions.Width - Int(lstOptions.Width / 5) - 40

    End Sub

    ''' <summary>
    ''' BackgroundWorker.RunWorkerAsync throws InvalidOperationException while the worker is busy,
    ''' so a busy worker only gets rerunBWLoadFile set, which records the request for another run.
    ''' </summary>
    Private Sub RunBWLoadFileAsync()
        If bwLoadFile.IsBusy Then
            rerunBWLoadFile = True
        Else
            bwLoadFile.RunWorkerAsync()
        End If
    End Sub

    ''' <summary>
    ''' Rebuilds the option rows for the current custom column and pre-checks the option whose id
    ''' equals the question's stored default value.
    ''' </summary>
    Private Sub FillOptionsList()
        lstOptions.SuspendLayout()
        Try
            ' Selection is cleared before the items so no selected index points at an item that is
            ' about to be removed.
            lstOptions.SelectedIndices.Clear()
            lstOptions.Items.Clear()
            Dim customColumn = CurrentCustomColumn
            If customColumn IsNot Nothing Then
                If customColumn.CustomColumnOptions.Count > 0 Then
                    ' Options that have a DisplayOrder come first, in ascending order. Options
                    ' without one are sorted last through Integer.MaxValue, and ties are broken by
                    ' CustomColumnOptionSys. Orders 2, null, 1 come out as 1, 2, null.
                    For Each x In customColumn.CustomColumnOptions.OrderBy(Function(y) IIf(y.DisplayOrder.HasValue, y.DisplayOrder, Integer.MaxValue)).ThenBy(Function(y) y.CustomColumnOptionSys).ToList
                        Dim itm As New ListViewItem
                        ' The first column stays blank because it only carries the check box, and
                        ' the option name goes in the second column. Tag keeps the option object
                        ' for later lookups.
                        itm.Text = Nothing
                        itm.SubItems.Add(x.OptionName)
                        itm.Tag = x
                        If CurrentQuestion IsNot Nothing Then
                            ' The comparison is by string, so a DefaultValue of "42" checks the
                            ' option whose CustomColumnOptionSys is 42. A blank or non-numeric
                            ' default checks nothing.
                            If CurrentQuestion.DefaultValue = x.CustomColumnOptionSys.ToString Then
                                itm.Checked = True
                            End If
                        End If
                        lstOptions.Items.Add(itm)
                    Next
                End If
            End If
        Finally
            ' Finally makes sure layout resumes and control states are refreshed even when
            ' building the rows throws.
            lstOptions.ResumeLayout()
            HandleControlStates()
        End Try
    End Sub

    ''' <summary>
    ''' Fills the form for a brand-new question from the stored defaults, and falls back to each
    ''' call's literal when a default is absent.
    ''' </summary>
    Private Sub FillFormForNewQuestion()
        FillCustomColumnCombo(Nothing)

        chkShow.Checked = True
        chkAutoPopulate.Checked = True

        ' If the stored tag matches none of the combo's items, SelectedItem stays Nothing and the
        ' first item is chosen so the combo is never left empty.
        cmbFileAcceptedOptions.SelectedItemTag = BDExtendedPropertyValueEx.GetDefaultValue(Of Integer)(BDExtendedProperties, ExtendedProperties.FileAcceptedOption, 0)
        If cmbFileAcceptedOptions.SelectedItem Is Nothing AndAlso cmbFileAcceptedOptions.Items.Count > 0 Then
            cmbFileAcceptedOptions.SelectedIndex = 0
        End If

        chkEnablePictureCountdown.Checked = BDExtendedPropertyValueEx.GetDefaultValue(Of Boolean)(BDExtendedProperties, ExtendedProperties.EnablePictureCountdown, False)
        Dim pictureCountdown = BDExtendedPropertyValueEx.GetDefaultValue(Of Integer)(BDExtendedProperties, ExtendedProperties.PictureCountdown, 0)
        ' The value is assigned only when it lies within the control's range, because
        ' NumericUpDown.Value throws for values outside Minimum and Maximum. Otherwise the control
        ' keeps its current value.
        If pictureCountdown >= numPictureCountdown.Minimum AndAlso pictureCountdown <= numPictureCountdown.Maximum Then
            numPictureCountdown.Value = pictureCountdown
        End If

        cmbGuestPictureExistOptions.SelectedItemTag = BDExtendedPropertyValueEx.GetDefaultValue(Of Integer)(BDExtendedProperties, ExtendedProperties.GuestPictureLoadOption, 0)
        If cmbGuestPictureExistOptions.SelectedItem Is Nothing AndAlso cmbGuestPictureExistOptions.Items.Count > 0 Then
            cmbGuestPictureExistOptions.SelectedIndex = 0
        End If

        chkNameSearchEnabled.Checked = BDExtendedPropertyValueEx.GetDefaultValue(Of Boolean)(BDExtendedProperties, ExtendedProperties.NameSearchEnabled, False)
        chkSplitNameField.Checked = BDExtendedPropertyValueEx.GetDefaultValue(Of Boolean)(BDExtendedProperties, ExtendedProperties.Split_Name_Field, False)
        chkCompanySearchEnabled.Checked = BDExtendedPropertyValueEx.GetDefaultValue(Of Boolean)(BDExtendedProperties, ExtendedProperties.CompanySearchEnabled, False)

        FillOptionsList()
        ' The profile list is filled first with no selection, then filled again with the
        ' configured default profile, which is Nothing when none is stored.
        FillHereToSeeProfilesList(Nothing)

        Dim SelectedHereToSeeProfile As Integer? = BDExtendedPropertyValueEx.GetDefaultValue(Of Integer?)(BDExtendedProperties, ExtendedProperties.HereToSeeProfile, Nothing)
        FillHereToSeeProfilesList(SelectedHereToSeeProfile)

        cmbSignatureExistOptions.SelectedItemTag = BDExtendedPropertyValueEx.GetDefaultValue(Of Integer)(BDExtendedProperties, ExtendedProperties.SignatureLoadOption, 0)
        If cmbSignatureExistOptions.SelectedItem Is Nothing AndAlso cmbSignatureExistOptions.Items.Count > 0 Then
            cmbSignatureExistOptions.SelectedIndex = 0
        End If

        'Video
        chkGuestVideoForceWatch.Checked = BDExtendedPropertyValueEx.GetDefaultValue(Of Boolean)(BDExtendedProperties, ExtendedProperties.ForceWatchVideo, False)
        chkGuestVideoAllowSkipIfWatchedXMinutes.Checked = BDExtendedPropertyValueEx.GetDefaultValue(Of Boolean)(BDExtendedProperties, ExtendedProperties.AllowSkipAfterXMinutes, False)
        Dim VideoMinutesToAllowSkip As Integer = BDExtendedPropertyValueEx.GetDefaultValue(Of Integer)(BDExtendedProperties, ExtendedProperties.VideoMinutesToAllowSkip, 0)
        ' The same range guard as the picture countdown applies here and for the days value below.
        If VideoMinutesToAllowSkip >= numGuestVideoMinutesToAllowSkip.Minimum AndAlso VideoMinutesToAllowSkip <= numGuestVideoMinutesToAllowSkip.Maximum Then numGuestVideoMinutesToAllowSkip.Value = VideoMinutesToAllowSkip
        chkGuestVideoAllowSkipIfAlreadyWatched.Checked = BDExtendedPropertyValueEx.GetDefaultValue(Of Boolean)(BDExtendedProperties, ExtendedProperties.AllowSkipIfAlreadyWatched, False)
        chkGuestVideoAllowMediaControl.Checked = BDExtendedPropertyValueEx.GetDefaultValue(Of Boolean)(BDExtendedProperties, ExtendedProperties.AllowMediaControl, False)
        chkGuestVideoPlayImmediately.Checked = BDExtendedPropertyValueEx.GetDefaultValue(Of Boolean)(BDExtendedProperties, ExtendedProperties.IsVideoPlaying, False)
        chkGuestVideoPlayFullscreen.Checked = BDExtendedPropertyValueEx.GetDefaultValue(Of Boolean)(BDExtendedProperties, ExtendedProperties.IsVideoFullScreen, False)
        chkGuestVideoAutoProgressPageOnCompletion.Checked = BDExtendedPropertyValueEx.GetDefaultValue(Of Boolean)(BDExtendedProperties, ExtendedProperties.ProgressPageOnVideoCompletion, False)
        chkGuestVideoDontShowIfWatchedRecently.Checked = BDExtendedPropertyValueEx.GetDefaultValue(Of Boolean)(BDExtendedProperties, ExtendedProperties.DontShowVideoIfWatchedRecently, False)
        Dim VideoNumDaysUntilShownAgain As Integer = BDExtendedPropertyValueEx.GetDefaultValue(Of Integer)(BDExtendedProperties, ExtendedProperties.VideoNumDaysUntilShownAgain, 0)
        If VideoNumDaysUntilShownAgain >= numGuestVideoDaysUntilShownAgain.Minimum AndAlso VideoNumDaysUntilShownAgain <= numGuestVideoDaysUntilShownAgain.Maximum Then numGuestVideoDaysUntilShownAgain.Value = VideoNumDaysUntilShownAgain

        ' Nothing becomes the enum's zero value. If that equals neither URL nor Static, both radio
        ' buttons end up unchecked.
        Dim urlMode As WebPageViewerUrlMode = BDExtendedPropertyValueEx.GetDefaultValue(Of WebPageViewerUrlMode)(BDExtendedProperties, ExtendedProperties.WebPageViewerUrlMode, Nothing)
        rbWebPageViewerUrl.Checked = (urlMode = WebPageViewerUrlMode.URL)
        rbWebPageViewerStaticFile.Checked = (urlMode = WebPageViewerUrlMode.[Static])

        Dim WebPageViewerUrl As String = BDExtendedPropertyValueEx.GetDefaultValue(Of String)(BDExtendedProperties, ExtendedProperties.WebPageViewerUrl, Nothing)
        ' A null or whitespace URL becomes an empty string, so the text box never shows stray
        ' spaces.
        txtWebPageViewerUrl.Text = IIf(Not String.IsNullOrWhiteSpace(WebPageViewerUrl), WebPageViewerUrl, "")
    End Sub

    ''' <summary>
    ''' Loads an existing question into the form. CurrentQuestion and its CustomColumn must not be
    ''' Nothing, because both are read without checks. Each section runs only when its type or
    ''' mapped column matches, so controls in other sections keep their earlier values.
    ''' </summary>
    Private Sub FillFormWithQuestionData()
        ' The raw default is kept in the defaultValue field before any control events triggered by
        ' the fills below can run.
        defaultValue = CurrentQuestion.DefaultValue
        FillCustomColumnCombo(CurrentQuestion.CustomColumnSys)
        ' IIf evaluates both branches but only returns one, so a Nothing question text shows as an
        ' empty string.
        txtQuestion.Text = IIf(CurrentQuestion.QuestionText Is Nothing, "", CurrentQuestion.QuestionText)
        cmbTextAlignment.SelectedItemTag = CurrentQuestion.TextAlignment
        If cmbTextAlignment.SelectedItem Is Nothing AndAlso cmbTextAlignment.Items.Count > 0 Then
            cmbTextAlignment.SelectedIndex = 0
        End If
        chkAutoProceed.Checked = CurrentQuestion.AutoProceed
        chkAutoPopulate.Checked = CurrentQuestion.AutoPopulate
        chkSkipAnswered.Checked = CurrentQuestion.SkipAnswered
        chkShow.Checked = CurrentQuestion.DisplayQuestion
        chkRequired.Checked = CurrentQuestion.Required

        ' Runs before the type-specific sections so they apply on top of whatever this call sets
        ' up for the column.
        AfterLoadingCustomColumnFile(CurrentQuestion.CustomColumn)

        'File
        If CurrentQuestion.CustomColumn.SettingValueType = SettingValueTypes.FileUpload Then
            cmbFileAcceptedOptions.SelectedItemTag = BDExtendedPropertyValueEx.GetValue(Of Integer)(CurrentQuestion.ExtendedProperties, ExtendedProperties.FileAcceptedOption)
            If cmbFileAcceptedOptions.SelectedItem Is Nothing AndAlso cmbFileAcceptedOptions.Items.Count > 0 Then
                cmbFileAcceptedOptions.SelectedIndex = 0
            End If
        End If

        'PictureTaker
        If CurrentQuestion.CustomColumn.SettingValueType = SettingValueTypes.PictureTaker Then
            chkEnablePictureCountdown.Checked = BDExtendedPropertyValueEx.GetValue(Of Boolean)(CurrentQuestion.ExtendedProperties, ExtendedProperties.EnablePictureCountdown)
            Dim pictureCountdown = BDExtendedPropertyValueEx.GetValue(Of Integer)(CurrentQuestion.ExtendedProperties, ExtendedProperties.PictureCountdown)
            If pictureCountdown >= numPictureCountdown.Minimum AndAlso pictureCountdown <= numPictureCountdown.Maximum Then numPictureCountdown.Value = pictureCountdown

            cmbGuestPictureExistOptions.SelectedItemTag = BDExtendedPropertyValueEx.GetValue(Of Integer)(CurrentQuestion.ExtendedProperties, ExtendedProperties.GuestPictureLoadOption)
            If cmbGuestPictureExistOptions.SelectedItem Is Nothing AndAlso cmbGuestPictureExistOptions.Items.Count > 0 Then
                cmbGuestPictureExistOptions.SelectedIndex = 0
            End If

        End If

        ' Name-search settings are loaded only when the column maps to a last name or to a
        ' combined first and last name.
        If CurrentQuestion.CustomColumn.MappedColumn = CustomColumnMappedColumn.LastName OrElse
            CurrentQuestion.CustomColumn.MappedColumn = CustomColumnMappedColumn.FirstLastName Then
            chkNameSearchEnabled.Checked = BDExtendedPropertyValueEx.GetValue(Of Boolean)(CurrentQuestion.ExtendedProperties, ExtendedProperties.NameSearchEnabled)
            chkSplitNameField.Checked = BDExtendedPropertyValueEx.GetValue(Of Boolean)(CurrentQuestion.ExtendedProperties, ExtendedProperties.Split_Name_Field)
        End If

        If CurrentQuestion.CustomColumn.MappedColumn = CustomColumnMappedColumn.GuestCompany Then
            chkCompanySearchEnabled.Checked = BDExtendedPropertyValueEx.GetValue(Of Boolean)(CurrentQuestion.ExtendedProperties, ExtendedProperties.CompanySearchEnabled)
        End If

        ' For radio-button columns the stored default is the id of an option, held as a string.
        If CurrentQuestion.CustomColumn.SettingValueType = SettingValueTypes.RadioButton Then
            txtOptionCaption.Text = IIf(CurrentQuestion.OptionsCaption Is Nothing, "", CurrentQuestion.OptionsCaption)

            Dim intDefVal As Integer?
            intDefVal = Nothing

            Dim tempIntDefVal As Integer

            ' A default of "7" becomes 7, while a blank value or "abc" leaves intDefVal as
            ' Nothing. FillOptionsList checks the matching option by string comparison first, then
            ' SetCheckedCustomColumnOption applies the parsed id.
            If Not String.IsNullOrWhiteSpace(CurrentQuestion.DefaultValue) Then
                If Integer.TryParse(CurrentQuestion.DefaultValue, tempIntDefVal) Then
                    intDefVal = tempIntDefVal
                End If
            End If
            FillOptionsList()
            SetCheckedCustomColumnOption(intDefVal)
        End If

        ' The saved profile selection is applied only when the column maps to the here-to-see
        ' profile.
        If CurrentQuestion.CustomColumn.MappedColumn = CustomColumnMappedColumn.GuestHereToSeeProfile Then
            Dim SelectedHereToSeeProfile As Integer? = BDExtendedPropertyValueEx.GetValue(Of Integer?)(CurrentQuestion.ExtendedProperties, ExtendedProperties.HereToSeeProfile)
            FillHereToSeeProfilesList(SelectedHereToSeeProfile)
        End If

        'Signature
        If CurrentQuestion.CustomColumn.SettingValueType = SettingValueTypes.SignatureProperty Then
            cmbSignatureExistOptions.SelectedItemTag = BDExtendedPropertyValueEx.GetValue(Of Integer)(CurrentQuestion.ExtendedProperties, ExtendedProperties.SignatureLoadOption)
            If cmbSignatureExistOptions.SelectedItem Is Nothing AndAlso cmbSignatureExistOptions.Items.Count > 0 Then
                cmbSignatureExistOptions.SelectedIndex = 0
            End If

        End If

        'Video
        If CurrentQuestion.CustomColumn.SettingValueType = SettingValueTypes.BrowseforFile Then
            ' For browse-for-file columns the question's DefaultValue holds the video location,
            ' and blank values show as an empty string.
            txtVideoLocation.Text = IIf(Not String.IsNullOrWhiteSpace(CurrentQuestion.DefaultValue), CurrentQuestion.DefaultValue, "")

            chkGuestVideoForceWatch.Checked = BDExtendedPropertyValueEx.GetValue(Of Boolean)(CurrentQuestion.ExtendedProperties, ExtendedProperties.ForceWatchVideo)
            chkGuestVideoAllowSkipIfWatchedXMinutes.Checked = BDExtendedPropertyValueEx.GetValue(Of Boolean)(CurrentQuestion.ExtendedProperties, ExtendedProperties.AllowSkipAfterXMinutes)
            Dim VideoMinutesToAllowSkip As Integer = BDExtendedPropertyValueEx.GetValue(Of Integer)(CurrentQuestion.ExtendedProperties, ExtendedProperties.VideoMinutesToAllowSkip)
            ' Out-of-range minute or day values are skipped, as in the new-question path, rather
            ' than being assigned and throwing.
            If VideoMinutesToAllowSkip >= numGuestVideoMinutesToAllowSkip.Minimum AndAlso VideoMinutesToAllowSkip <= numGuestVideoMinutesToAllowSkip.Maximum Then numGuestVideoMinutesToAllowSkip.Value = VideoMinutesToAllowSkip
            chkGuestVideoAllowSkipIfAlreadyWatched.Checked = BDExtendedPropertyValueEx.GetValue(Of Boolean)(CurrentQuestion.ExtendedProperties, ExtendedProperties.AllowSkipIfAlreadyWatched)
            chkGuestVideoAllowMediaControl.Checked = BDExtendedPropertyValueEx.GetValue(Of Boolean)(CurrentQuestion.ExtendedProperties, ExtendedProperties.AllowMediaControl)
            chkGuestVideoPlayImmediately.Checked = BDExtendedPropertyValueEx.GetValue(Of Boolean)(CurrentQuestion.ExtendedProperties, ExtendedProperties.IsVideoPlaying)
            chkGuestVideoPlayFullscreen.Checked = BDExtendedPropertyValueEx.GetValue(Of Boolean)(CurrentQuestion.ExtendedProperties, ExtendedProperties.IsVideoFullScreen)
            chkGuestVideoAutoProgressPageOnCompletion.Checked = BDExtendedPropertyValueEx.GetValue(Of Boolean)(CurrentQuestion.ExtendedProperties, ExtendedProperties.ProgressPageOnVideoCompletion)
            chkGuestVideoDontShowIfWatchedRecently.Checked = BDExtendedPropertyValueEx.GetValue(Of Boolean)(CurrentQuestion.ExtendedProperties, ExtendedProperties.DontShowVideoIfWatchedRecently)
            Dim VideoNumDaysUntilShownAgain As Integer = BDExtendedPropertyValueEx.GetValue(Of Integer)(CurrentQuestion.ExtendedProperties, ExtendedProperties.VideoNumDaysUntilShownAgain)
            If VideoNumDaysUntilShownAgain >= numGuestVideoDaysUntilShownAgain.Minimum AndAlso VideoNumDaysUntilShownAgain <= numGuestVideoDaysUntilShownAgain.Maximum Then numGuestVideoDaysUntilShownAgain.Value = VideoNumDaysUntilShownAgain

        End If

        If CurrentQuestion.CustomColumn.SettingValueType = SettingValueTypes.WebPageViewer Then

            ' Unlike the other sections, the web page viewer settings are read from the custom
            ' column's ExtendedProperties, not the question's.
            Dim urlMode As WebPageViewerUrlMode = BDExtendedPropertyValueEx.GetValue(Of WebPageViewerUrlMode)(CurrentQuestion.CustomColumn.ExtendedProperties, ExtendedProperties.WebPageViewerUrlMode)
            rbWebPageViewerUrl.Checked = (urlMode = WebPageViewerUrlMode.URL)
            rbWebPageViewerStaticFile.Checked = (urlMode = WebPageViewerUrlMode.[Static])

            Dim WebPageViewerUrl As String = BDExtendedPropertyValueEx.GetValue(Of String)(CurrentQuestion.CustomColumn.ExtendedProperties, ExtendedProperties.WebPageViewerUrl)
            txtWebPageViewerUrl.Text = IIf(Not String.IsNullOrWhiteSpace(WebPageViewerUrl), WebPageViewerUrl, "")

        End If

    End Sub

#End Region

End Class
