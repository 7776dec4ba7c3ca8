' Prepares the question editor form. On load it shows a loader panel, starts a background load of
' the question, then adjusts painting styles and control sizes and fills the enum-backed combos.
' CurrentCustomColumn resolves the custom column either from the question itself or from the
' custom-field combo, reading the combo on the UI thread when needed. FillOptionsList rebuilds the
' option list view from that column and refreshes control states. FillFormForNewQuestion seeds the
' controls from extended-property defaults, checking numeric defaults against each spinner's
' range.
Imports DAEIOBoard
Imports DAEIOBoard.BasicData
Imports System.ComponentModel
Imports HelperLibrary
Imports System.Drawing

Partial Public Class frmAddEditGuestQuestion
    Inherits System.Windows.Forms.Form


    Private Property FormLoaded As Boolean

    Private ReadOnly Property CurrentCustomColumn As BDCustomColumns
        Get
            ' The question's own column is used only when its key is positive and the object is
            ' loaded; otherwise the column is looked up from the combo selection.
            If CurrentQuestion IsNot Nothing AndAlso CurrentQuestion.CustomColumnSys > 0 AndAlso CurrentQuestion.CustomColumn IsNot Nothing Then
                Return CurrentQuestion.CustomColumn
            End If

            Dim selectedCustomColumnSys As Integer

            ' The property can be read from a background worker, so the combo is read through
            ' Invoke, which blocks until the delegate has run, so selectedCustomColumnSys is set
            ' before the lookup below.
            If Me.InvokeRequired Then
                Me.Invoke(New MethodInvoker(Sub()
                                                selectedCustomColumnSys = Convert.ToInt32(cmbCustomFields.SelectedItemTag)
                                            End Sub))
            Else
                selectedCustomColumnSys = Convert.ToInt32(cmbCustomFields.SelectedItemTag)

            End If

            ' Both the profile and the column key must match; when nothing matches, the result is
            ' Nothing and callers treat it as no column.
            Return CustomColumns.FirstOrDefault(Function(x) x.ProfileSys = CurrentQuestionProfileSys AndAlso x.CustomColumnSys = selectedCustomColumnSys)
        End Get
    End Property

    Private Sub frmAddEditGuestQuestion_Load(sender As Object, e As System.EventArgs) Handles MyBase.Load
        Try
            Log.WriteLine("Loading AddEdit Visitor Question From")

            Me.flpLoader.BringToFront()
            ' The worker runs alongside the rest of Load. The loader panel is brought to the front
            ' first so it covers the form while the question loads.
            Me.bwLoadQuestion.RunWorkerAsync()

            ' Double buffering with user painting is turned on so that transparent panels set
            ' below repaint without flicker.
            Me.SetStyle(ControlStyles.OptimizedDoubleBuffer Or
                         ControlStyles.AllPaintingInWmPaint Or
                         ControlStyles.UserPaint Or
                         ControlStyles.SupportsTransparentBackColor, True)

            'resize the controls based on a properly designed form
            globalClass.ResizeFormControls(Me, 16)

            'fix anything else we see here 
            CorrectingResizedControls()

            'make sure panels etc will be transparent
            globalClass.SetControlsTransparent(Me)

            'set the file type for the choose file dialog
            Me.ofdVideo.Filter = "Video Files|*.wmv;*.avi;*.mpeg;*.mov;*.mp4|All Files (*.*)|*.*"

            ' Clears any designer placeholder text so no error shows until validation sets one.
            Me.lblError.Text = String.Empty

            FillStaticControls()

        Catch ex As Exception
            ' Any failure is only logged, so the form stays open in whatever state it had reached.
            Log.WriteLine(ex)
        End Try

    End Sub

    Private Sub FillStaticControls()
        'fill these controls with static content that doesn't change regardless of the questino being edited
        Me.cmbTextAlignment.FillWithEnum(Of ContentAlignment)(ContentAlignment.TopLeft)
        Me.cmbFileAcceptedOptions.FillWithEnum(Of FileAcceptedOptions)(FileAcceptedOptions.RequireEachTime)
        Me.cmbGuestPictureExistOptions.FillWithEnum(Of GuestPictureExistsOptions)(GuestPictureExistsOptions.LoadIfOnFile)
        Me.cmbSignatureExistOptions.FillWithEnum(Of SignatureExistOptions)(SignatureExistOptions.LoadIfOnFile)
    End Sub

    Private Sub CorrectingResizedControls()
        ' Despite the name, this is a horizontal gap of 8 pixels between the label's right edge
        ' and the combo.
        Dim verticalOffset As Integer = 8

        Me.cmbSignatureExistOptions.Left = Me.lblGuestSignatureExists.Right + verticalOffset 'right justify combo with label on the left

        Me.lstHereToSeeProfiles.AutoFitColumns()

        ' The default column takes a fifth of the list width. For a 500-pixel list, that is 100
        ' pixels, and the name column gets 500 - 100 - 40 = 360.
        Me.chCustomOptionDefault.Width = Int(Me.lstOptions.Width / 5)
        Me.chCustomOptionName.Width = lstOptions.Width - Int(Me.lstOptions.Width / 5) - 40

    End Sub

    ''' <summary>
    ''' RunWorkerAsync throws InvalidOperationException on a busy BackgroundWorker, so a busy worker
    ''' only records the request in rerunBWLoadFile instead.
    ''' </summary>
    Private Sub RunBWLoadFileAsync()
        If Me.bwLoadFile.IsBusy Then
            Me.rerunBWLoadFile = True
        Else
            Me.bwLoadFile.RunWorkerAsync()
        End If
    End Sub


    Private Sub FillOptionsList()
        'populate the list of custom field options
        Me.lstOptions.SuspendLayout()

        Try
            ' Selection is cleared before the items so that no selection change refers to items
            ' being removed.
            Me.lstOptions.SelectedIndices.Clear()
            Me.lstOptions.Items.Clear()

            ' Read once, because the property may marshal to the UI thread on each access.
            Dim customColumn = CurrentCustomColumn

            If customColumn IsNot Nothing AndAlso customColumn.CustomColumnOptions.Count > 0 Then
                'orders the custom column options by display order then by primary key if doesn't fill list view resorted
                Dim customColumnOptions As List(Of BDCustomColumnOptions) = _
                    (From x In customColumn.CustomColumnOptions Order By IIf(x.DisplayOrder.HasValue, x.DisplayOrder, Integer.MaxValue) Ascending, x.CustomColumnOptionSys Ascending).ToList
                ' Options without a DisplayOrder sort as Integer.MaxValue, so they go last, with
                ' ties broken by key. Orders 2, none and 1 come out as 1, 2, none.
                For Each customColumnOption In customColumnOptions
                    Dim lvItem As New ListViewItem
                    ' The first column stays blank and carries only the check box; the option name
                    ' goes in the second column.
                    lvItem.Text = Nothing
                    lvItem.SubItems.Add(customColumnOption.OptionName)
                    ' The option object travels with the item so later handlers can read it back
                    ' from Tag.
                    lvItem.Tag = customColumnOption

                    ' The default is stored as the option key in text form, so a DefaultValue of
                    ' "7" checks the option whose key is 7.
                    If Not Me.CurrentQuestion Is Nothing AndAlso Me.CurrentQuestion.DefaultValue = customColumnOption.CustomColumnOptionSys.ToString Then
                        lvItem.Checked = True
                    End If

                    Me.lstOptions.Items.Add(lvItem)
                Next
            End If
        Finally
            ' Finally ensures layout resumes and control states refresh even if filling throws.
            Me.lstOptions.ResumeLayout()

            Me.HandleControlStates()
        End Try
    End Sub

    Private Sub FillFormForNewQuestion()
        'answer types = pic, sig, custom
        Me.FillCustomColumnCombo(Nothing)

        'question will be shown
        Me.chkShow.Checked = True

        'question will auto populate
        Me.chkAutoPopulate.Checked = True

        ' If the stored default matches no item, SelectedItem stays Nothing and the first entry is
        ' chosen instead, as long as the combo has items.
        Me.cmbFileAcceptedOptions.SelectedItemTag = BDExtendedPropertyValueEx.GetDefaultValue(Of Integer)(BDExtendedProperties, ExtendedProperties.FileAcceptedOptions_AccessType, 0)
        If Me.cmbFileAcceptedOptions.SelectedItem Is Nothing AndAlso Me.cmbFileAcceptedOptions.Items.Count > 0 Then
            Me.cmbFileAcceptedOptions.SelectedIndex = 0
        End If

        Me.chkEnablePictureCountdown.Checked = BDExtendedPropertyValueEx.GetDefaultValue(Of Boolean)(BDExtendedProperties, ExtendedProperties.PictureCountdown_EnabledBool, False)

        'chkEnablePictureCountdown gets changed after loading so do pictureCountdownTime 2nd
        Dim pictureCountdownTime As Integer = CInt(BDExtendedPropertyValueEx.GetDefaultValue(Of Integer)(BDExtendedProperties, ExtendedProperties.PictureCountdown_TimeInt, 0))
        ' Setting a NumericUpDown value outside Minimum..Maximum throws, so an out-of-range
        ' default leaves the designer value in place. For example, a default of 0 with a minimum
        ' of 1 is skipped.
        If pictureCountdownTime >= Me.numPictureCountdown.Minimum AndAlso pictureCountdownTime <= Me.numPictureCountdown.Maximum Then
            Me.numPictureCountdown.Value = pictureCountdownTime
        End If

        ' Same fallback to the first entry as for the file-accepted combo when the default matches
        ' nothing.
        Me.cmbGuestPictureExistOptions.SelectedItemTag = BDExtendedPropertyValueEx.GetDefaultValue(Of Integer)(BDExtendedProperties, ExtendedProperties.GuestPictureExistsOptions_AccessType, 0)
        If Me.cmbGuestPictureExistOptions.SelectedItem Is Nothing AndAlso Me.cmbGuestPictureExistOptions.Items.Count > 0 Then
            Me.cmbGuestPictureExistOptions.SelectedIndex = 0
        End If

        'text box options
        Me.chkNameSearchEnabled.Checked = BDExtendedPropertyValueEx.GetDefaultValue(Of Boolean)(BDExtendedProperties, ExtendedProperties.SearchEnabled, False)
        Me.chkSplitNameField.Checked = BDExtendedPropertyValueEx.GetDefaultValue(Of Boolean)(BDExtendedProperties, ExtendedProperties.SplitName, False)
        Me.chkCompanySearchEnabled.Checked = BDExtendedPropertyValueEx.GetDefaultValue(Of Boolean)(BDExtendedProperties, ExtendedProperties.CompanySearchEnabled, False)

        'answer types = custom
        FillOptionsList()

        'custom options
        FillHereToSeeProfilesList(Nothing)
        ' Read as a nullable integer so that a missing default passes Nothing to the profile list.
        Dim defaultValue As Integer? = BDExtendedPropertyValueEx.GetDefaultValue(Of Integer?)(BDExtendedProperties, ExtendedProperties.GuestHereToSeeProfiles_ProfileSys, Nothing)
        FillHereToSeeProfilesList(defaultValue)

        'answertype = signature
        Me.cmbSignatureExistOptions.SelectedItemTag = BDExtendedPropertyValueEx.GetDefaultValue(Of Integer)(BDExtendedProperties, ExtendedProperties.SignatureExistsOptions_AccessType, 0)
        ' Signature options fall back to the first entry when the stored default matches no item.
        If Me.cmbSignatureExistOptions.SelectedItem Is Nothing AndAlso Me.cmbSignatureExistOptions.Items.Count > 0 Then
            Me.cmbSignatureExistOptions.SelectedIndex = 0
        End If

        'video proeprties
        Me.chkGuestVideoForceWatch.Checked = BDExtendedPropertyValueEx.GetDefaultValue(Of Boolean)(BDExtendedProperties, ExtendedProperties.VisitorVideoForceWatch, False)
        Me.chkGuestVideoAllowSkipIfWatchedXMinutes.Checked = BDExtendedPropertyValueEx.GetDefaultValue(Of Boolean)(BDExtendedProperties, ExtendedProperties.GuestVideoSkipPageAfterXMinutes_Enabled, False)
        Dim GuestVideoSkipWaitAfterMinutes As Integer = CInt(BDExtendedPropertyValueEx.GetDefaultValue(Of Integer)(BDExtendedProperties, ExtendedProperties.GuestVideoSkipPageAfterXMinutes_Time, 0))
        ' Range-checked like the countdown time so an invalid stored minute count cannot throw.
        If GuestVideoSkipWaitAfterMinutes >= Me.numGuestVideoMinutesToAllowSkip.Minimum AndAlso GuestVideoSkipWaitAfterMinutes <= Me.numGuestVideoMinutesToAllowSkip.Maximum Then
            Me.numGuestVideoMinutesToAllowSkip.Value = GuestVideoSkipWaitAfterMinutes
        End If

        Me.chkGuestVideoAllowSkipIfAlreadyWatched.Checked = BDExtendedPropertyValueEx.GetDefaultValue(Of Boolean)(BDExtendedProperties, ExtendedProperties.GuestVideoSkipPageAfterAlreadyWatched, False)
        Me.chkGuestVideoAllowMediaControl.Checked = BDExtendedPropertyValueEx.GetDefaultValue(Of Boolean)(BDExtendedProperties, ExtendedProperties.GuestVideoAllowMediaControl, False)
        Me.chkGuestVideoPlayImmediately.Checked = BDExtendedPropertyValueEx.GetDefaultValue(Of Boolean)(BDExtendedProperties, ExtendedProperties.GuestVideoPlayOnLoad, False)
        Me.chkGuestVideoPlayFullscreen.Checked = BDExtendedPropertyValueEx.GetDefaultValue(Of Boolean)(BDExtendedProperties, ExtendedProperties.PlayVideoFullscreen, False)
        Me.chkGuestVideoAutoProgressPageOnCompletion.Checked = BDExtendedPropertyValueEx.GetDefaultValue(Of Boolean)(BDExtendedProperties, ExtendedProperties.GuestVideoSkipPageAfterWatching, False)
        Me.chkGuestVideoDontShowIfWatchedRecently.Checked = BDExtendedPropertyValueEx.GetDefaultValue(Of Boolean)(BDExtendedProperties, ExtendedProperties.GuestVideoDontShowIfWatchedInLastXDays_Enabled, False)
        Dim GuestVideoDontShowIfWatchedInLastXDays As Integer = CInt(BDExtendedPropertyValueEx.GetDefaultValue(Of Integer)(BDExtendedProperties, ExtendedProperties.GuestVideoDontShowIfWatchedInLastXDays_Time, 0))
        ' Range-checked the same way for the days spinner.
        If GuestVideoDontShowIfWatchedInLastXDays >= Me.numGuestVideoDaysUntilShownAgain.Minimum AndAlso GuestVideoDontShowIfWatchedInLastXDays <= Me.numGuestVideoDaysUntilShownAgain.Maximum Then
            Me.numGuestVideoDaysUntilShownAgain.Value = GuestVideoDontShowIfWatchedInLastXDays
        End If

        'web page viewer options
        Dim viewerUrlMode As WebPageViewerUrlMode = BDExtendedPropertyValueEx.GetDefaultValue(Of WebPageViewerUrlMode)(BDExtendedProperties, ExtendedProperties.WebPageViewerUrlMode, Nothing)
        ' Each radio button is set from its own comparison, so a mode matching neither leaves both
        ' unchecked.
        Me.rbWebPageViewerUrl.Checked = viewerUrlMode = WebPageViewerUrlMode.StaticLink
        Me.rbWebPageViewerStaticFile.Checked = viewerUrlMode = WebPageViewerUrlMode.StaticFile

        'fill in the url
        Dim webPageViewerUrl As String = BDExtendedPropertyValueEx.GetDefaultValue(Of String)(BDExtendedProperties, ExtendedProperties.WebPageViewerUrl, Nothing)
        ' A Nothing or whitespace-only URL becomes an empty box rather than showing blanks.
        Me.txtWebPageViewerUrl.Text = IIf(Not String.IsNullOrWhiteSpace(webPageViewerUrl), webPageViewerUrl, "")

    End Sub

End Class
