' Lets the user edit a guest question's default value and the resources attached to it, for
' whichever custom column is currently selected. Changing the column rebuilds pnlDefaultValue with
' an editor that fits the column's value type. The type decides between radio buttons, a date
' picker, the options list, a background file load, the here-to-see profile list or a text box.
' The handlers share the form field defaultValue, and most of them finish by calling
' HandleControlStates so buttons match the new state. Here-to-see profiles live in the
' HereToSeeProfiles collection and are mirrored in lstHereToSeeProfiles, where each item's Tag
' holds its profile object.
Imports HelperLibrary
Imports DAL = DAEIOBoard
Imports DAEIOBoard.BasicData

Partial Public Class frmAddEditGuestQuestion
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Changing the selection only refreshes control states; failures are logged instead of shown
    ''' to the user.
    ''' </summary>
    Private Sub lstOptions_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lstOptions.SelectedIndexChanged
        Try
            HandleControlStates()
        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub

    ''' <summary>
    ''' The label is reset even when no column is selected, but the editor is rebuilt only for a
    ''' non-null column. This handler has no Try block, so exceptions from the rebuild leave it.
    ''' </summary>
    Private Sub cmbCustomFields_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbCustomFields.SelectedIndexChanged
        Dim column As BDCustomColumns = CurrentCustomColumn
        lblDefaultValue.Text = "Default Value:"
        If column IsNot Nothing Then
            ' ToList takes a snapshot first, because disposing a control also removes it from its
            ' parent's Controls collection while the loop runs. Only generated editors are
            ' disposed: radio buttons, date pickers and the current txtDefaultValue.
            For Each ctl As Control In pnlDefaultValue.Controls.OfType(Of Control)().Where(Function(c) TypeOf c Is RadioButton OrElse TypeOf c Is DateTimePicker OrElse c Is txtDefaultValue).ToList()
                ctl.Dispose()
            Next
            ' Clear then detaches whatever the filter did not match, without disposing it.
            pnlDefaultValue.Controls.Clear()
            Select Case column.SettingValueType
                Case DAEIOBoard.SettingValueTypes.Boolean

                    Dim rbtn As New RadioButton
                    rbtn.Name = "rbtnNo"
                    rbtn.Text = "No"
                    rbtn.Dock = DockStyle.Left
                    AddHandler rbtn.CheckedChanged, AddressOf DefaultValue_Changed
                    pnlDefaultValue.Controls.Add(rbtn)

                    Dim rbtn2 As New RadioButton
                    rbtn2.Name = "rbtnYes"
                    rbtn2.Text = "Yes"
                    rbtn2.Dock = DockStyle.Left
                    AddHandler rbtn2.CheckedChanged, AddressOf DefaultValue_Changed
                    pnlDefaultValue.Controls.Add(rbtn2)

                    Dim rbtn3 As New RadioButton
                    rbtn3.Name = "rbtnNone"
                    rbtn3.Text = "None"
                    rbtn3.Dock = DockStyle.Left
                    ' None is checked before its handler is attached, so the initial blank state
                    ' does not raise DefaultValue_Changed.
                    rbtn3.Checked = True
                    AddHandler rbtn3.CheckedChanged, AddressOf DefaultValue_Changed
                    pnlDefaultValue.Controls.Add(rbtn3)

                    ' With every handler now attached, selecting Yes or No for a stored value
                    ' raises DefaultValue_Changed. A value that AdvConvert reads as true selects
                    ' Yes; any other non-empty value selects No.
                    If Not String.IsNullOrEmpty(defaultValue) Then
                        If AdvConvert.ToBoolean(defaultValue) Then
                            rbtn2.Checked = True
                        ElseIf Not AdvConvert.ToBoolean(defaultValue) Then
                            rbtn.Checked = True
                        End If
                    End If

                ' The three date and time types share one picker. ShowCheckBox with Checked False
                ' is how the picker shows that there is no default.
                Case DAEIOBoard.SettingValueTypes.Date, DAEIOBoard.SettingValueTypes.Time, DAEIOBoard.SettingValueTypes.DateTime
                    Dim dtp As New DateTimePicker
                    dtp.Dock = DockStyle.Fill
                    AddHandler dtp.ValueChanged, AddressOf DefaultValue_Changed
                    dtp.ShowUpDown = True
                    dtp.ShowCheckBox = True
                    dtp.Checked = False
                    dtp.Format = DateTimePickerFormat.Custom
                    ' The format comes from the current culture. Under en-US, DateTime becomes the
                    ' short date and long time patterns joined by a space, "M/d/yyyy h:mm:ss tt".
                    If column.SettingValueType = DAEIOBoard.SettingValueTypes.Time Then
                        dtp.CustomFormat = Globalization.CultureInfo.CurrentCulture.DateTimeFormat.LongTimePattern
                    ElseIf column.SettingValueType = DAEIOBoard.SettingValueTypes.Date Then
                        dtp.CustomFormat = Globalization.CultureInfo.CurrentCulture.DateTimeFormat.ShortDatePattern
                    Else
                        dtp.CustomFormat = Globalization.CultureInfo.CurrentCulture.DateTimeFormat.ShortDatePattern & " " & Globalization.CultureInfo.CurrentCulture.DateTimeFormat.LongTimePattern
                    End If
                    If Not String.IsNullOrEmpty(defaultValue) Then
                        dtp.Checked = True
                        ' The handler is already attached, so restoring a stored value can raise
                        ' DefaultValue_Changed. Convert.ToDateTime parses with the current culture
                        ' and throws on text it cannot read.
                        dtp.Value = Convert.ToDateTime(defaultValue)
                    End If
                    pnlDefaultValue.Controls.Add(dtp)
                Case DAEIOBoard.SettingValueTypes.MultipleChoice
                    FillOptionsList()
                Case DAEIOBoard.SettingValueTypes.Agreement
                    RunBWLoadFileAsync()
                Case DAEIOBoard.SettingValueTypes.WebPageViewer
                    ' Web page viewer and video questions start with auto-populate and
                    ' auto-proceed cleared.
                    chkAutoPopulate.Checked = False
                    chkAutoProceed.Checked = False
                    RunBWLoadFileAsync()
                Case DAEIOBoard.SettingValueTypes.Video
                    chkAutoPopulate.Checked = False
                    chkAutoProceed.Checked = False
                Case DAEIOBoard.SettingValueTypes.HereToSeeProfile
                    ' The stored default profile key comes from the extended properties, or
                    ' Nothing when absent. FillHereToSeeProfilesList uses it to check the matching
                    ' row.
                    Dim defaultHereToSeeProfileSys As Integer? = BDExtendedPropertyValueEx.GetDefaultValue(Of Integer?)(BDExtendedProperties, DAL.ExtendedProperties.GuestHereToSeeProfileSys, Nothing)
                    FillHereToSeeProfilesList(defaultHereToSeeProfileSys)
                Case Else
                    ' The new box is stored in the txtDefaultValue field, so the filter above can
                    ' find it and dispose it on the next column change.
                    txtDefaultValue = New TextBox
                    txtDefaultValue.Text = defaultValue
                    txtDefaultValue.Dock = DockStyle.Fill
                    AddHandler txtDefaultValue.TextChanged, AddressOf DefaultValue_Changed
                    AddHandler txtDefaultValue.MouseClick, AddressOf txt_MouseClick
                    pnlDefaultValue.Controls.Add(txtDefaultValue)
            End Select
            HandleControlStates()

        End If
    End Sub

    ''' <summary>
    ''' The hit test ignores double-clicks on empty space. The item is selected and states refreshed
    ''' before the edit handler is called directly, so that handler sees the clicked item as the
    ''' selection.
    ''' </summary>
    Private Sub lstOptions_MouseDoubleClick(sender As Object, e As MouseEventArgs) Handles lstOptions.MouseDoubleClick
        Try
            Dim lvi As ListViewHitTestInfo = lstOptions.HitTest(e.Location)
            If lvi.Item IsNot Nothing Then

                If Not lvi.Item.Selected Then
                    lvi.Item.Selected = True
                End If
                HandleControlStates()
                btnCustomOptionEdit_Click(sender, EventArgs.Empty)
            End If
        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Makes the checkboxes act as a single choice. The clicked row becomes the only selection, any
    ''' other check is cleared and defaultValue takes the option's key. ItemCheck fires before the
    ''' change is applied, so e.NewValue is the pending state.
    ''' </summary>
    Private Sub lstOptions_ItemCheck(sender As Object, e As ItemCheckEventArgs) Handles lstOptions.ItemCheck
        Try
            If e.Index < 0 Then Exit Sub
            lstOptions.SelectedIndices.Clear()
            lstOptions.SelectedIndices.Add(e.Index)

            ' Detached so the programmatic Checked changes below do not re-enter this handler.
            RemoveHandler lstOptions.ItemCheck, AddressOf lstOptions_ItemCheck
            Try
                ' Clears the first checked row. If the clicked row was that row and is being
                ' unchecked, e.NewValue still leaves it unchecked.
                If lstOptions.CheckedItems.Count > 0 Then lstOptions.CheckedItems(0).Checked = False
            Catch argexx As ArgumentOutOfRangeException
                Log.WriteLine(argexx, False)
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

    ''' <summary>
    ''' Reads the whole file into memory for upload. Files over 1 MB are rejected: 1,048,576 bytes
    ''' passes and 1,048,577 throws. The message names only the file, not its folder.
    ''' </summary>
    Private Function LoadFile(filename As String) As Byte()
        Dim fi As New IO.FileInfo(filename)
        Dim max_bytes As Long = 1024 * 1024 '1 MB
        If fi.Length > max_bytes Then
            Throw New ArgumentException(String.Format("The file '{0}' size cannot exceed 1 MB.", IO.Path.GetFileName(filename)))
        End If
        Dim buffer() As Byte
        ' Disposing the BinaryReader also closes the FileStream it wraps.
        Using fs As New IO.BinaryReader(New IO.FileStream(filename, IO.FileMode.Open, IO.FileAccess.Read))
            ' ReDim takes an upper bound, so Length - 1 gives exactly Length bytes. An empty file
            ' gives ReDim buffer(-1), a zero-length array.
            ReDim buffer(CInt(fi.Length) - 1)
            fs.Read(buffer, 0, buffer.Length)
        End Using
        Return buffer
    End Function

    ''' <summary>
    ''' Saves the column's cached file bytes to disk. Nothing happens until column.File and its
    ''' FileData have been loaded. The original file name, when present, seeds the dialog.
    ''' </summary>
    Private Sub btnFileDownload_Click(sender As Object, e As EventArgs) Handles btnWebPageViewerDownload.Click, btnAgreementDownload.Click
        Try
            Dim column As BDCustomColumns = CurrentCustomColumn
            If column IsNot Nothing Then
                If column.File IsNot Nothing AndAlso column.File.FileData IsNot Nothing Then
                    If Not String.IsNullOrWhiteSpace(column.File.OriginalFileName) Then sfdFileDownload.FileName = column.File.OriginalFileName
                    If column.SettingValueType = DAEIOBoard.SettingValueTypes.Agreement Then
                        sfdFileDownload.Filter = "PDF/TIFF Files (*.pdf;*.tiff)|*.pdf;*.tif;*.tiff"
                    ElseIf column.SettingValueType = DAEIOBoard.SettingValueTypes.WebPageViewer Then
                        sfdFileDownload.Filter = "Html/Txt Files (*.html;*.txt)|*.html;*.txt|All Files|*.*"
                    ElseIf column.SettingValueType = DAEIOBoard.SettingValueTypes.Video Then
                        sfdFileDownload.Filter = "Video Files|*.wmv;*.avi;*.mpeg;*.mov;*.mp4|All Files (*.*)|*.*"
                    Else
                        sfdFileDownload.Filter = "All Files|*.*"
                    End If

                    If sfdFileDownload.ShowDialog = Windows.Forms.DialogResult.OK Then
                        ' FileMode.Create replaces any existing file at the chosen path.
                        Using fs As New IO.FileStream(sfdFileDownload.FileName, IO.FileMode.Create)
                            fs.Write(column.File.FileData, 0, column.File.FileData.Length)
                        End Using
                    End If
                End If
            End If
        Catch ex As Exception
            AdvMessageBox.Show(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Shared by three buttons. For video, only the chosen path is kept, in defaultValue and the
    ''' text box, and no bytes are stored. For other types the file is read (at most 1 MB) and saved
    ''' through UpdateCustomColumnFile.
    ''' </summary>
    Private Sub btnFileUpload_Click(sender As Object, e As EventArgs) Handles btnWebPageViewerUpload.Click, btnAgreementUpload.Click, btnVideoBrowse.Click
        Dim fileData() As Byte = Nothing
        Dim ds As DataSet = Nothing

        Try
            Dim column As BDCustomColumns = CurrentCustomColumn
            If column Is Nothing Then Exit Sub

            If column.SettingValueType = DAEIOBoard.SettingValueTypes.Video Then
                ofdFileUpload.Title = "Select Video"
            Else
                ofdFileUpload.Title = "Upload File"
            End If
            If column.SettingValueType = DAEIOBoard.SettingValueTypes.Agreement Then
                ofdFileUpload.Filter = "PDF/TIFF Files (*.pdf;*.tiff)|*.pdf;*.tif;*.tiff"
            ElseIf column.SettingValueType = DAEIOBoard.SettingValueTypes.WebPageViewer Then
                ofdFileUpload.Filter = "Html/Txt Files (*.html;*.txt)|*.html;*.txt|All Files|*.*"
            ElseIf column.SettingValueType = DAEIOBoard.SettingValueTypes.Video Then
                ofdFileUpload.Filter = "Video Files|*.wmv;*.avi;*.mpeg;*.mov;*.mp4|All Files (*.*)|*.*"
            Else
                ofdFileUpload.Filter = "All Files|*.*"
            End If
            If ofdFileUpload.ShowDialog = Windows.Forms.DialogResult.OK Then
                If column.SettingValueType = DAEIOBoard.SettingValueTypes.Video Then
                    defaultValue = ofdFileUpload.FileName
                    txtVideoLocation.Text = ofdFileUpload.FileName
                Else
                    fileData = LoadFile(ofdFileUpload.FileName)

                    ds = Main.daBoard.UpdateCustomColumnFile(column.CustomColumnSys, IO.Path.GetFileName(ofdFileUpload.FileName), fileData, Nothing, True, Nothing)
                    ' The new file key is taken from the FileSys column of the first row of the
                    ' first table. Any missing table, row or column sets FileSys to 0.
                    If ds IsNot Nothing AndAlso ds.Tables.Count > 0 AndAlso ds.Tables(0).Rows.Count > 0 AndAlso ds.Tables(0).Columns.Contains("FileSys") Then
                        column.FileSys = Convert.ToInt32(ds.Tables(0).Rows(0)("FileSys"))
                    Else
                        column.FileSys = 0
                    End If

                    defaultValue = ofdFileUpload.FileName
                    ' Clearing the cached file makes RunBWLoadFileAsync fetch the newly stored
                    ' copy instead of showing the old bytes.
                    column.File = Nothing 'to reload 
                    ' Called directly, with the form as sender, because no control event fires for
                    ' a file change.
                    DefaultValue_Changed(Me, EventArgs.Empty)
                    RunBWLoadFileAsync()
                End If
                HandleControlStates()
            End If

        Catch ex As Exception
            AdvMessageBox.Show(ex)
        Finally
            ' Runs whether or not the upload succeeded: the byte array is released and the dataset
            ' disposed.
            fileData = Nothing

            If ds IsNot Nothing Then
                ds.Dispose()
                ds = Nothing
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Acts only when the column has a stored file (FileSys &gt; 0). The confirmation quotes the
    ''' file name shown in the type's text box; other types show an empty name.
    ''' </summary>
    Private Sub btnFileDeleteFile_Click(sender As Object, e As EventArgs) Handles btnWebPageViewerDeleteFile.Click, btnAgreementDelete.Click
        Try
            Dim column As BDCustomColumns = CurrentCustomColumn
            If column IsNot Nothing AndAlso column.FileSys > 0 Then
                Dim s As String = ""

                If column.SettingValueType = DAEIOBoard.SettingValueTypes.Agreement Then
                    s = txtAgreement.Text
                ElseIf column.SettingValueType = DAEIOBoard.SettingValueTypes.WebPageViewer Then
                    s = txtWebPageViewerStaticFile.Text
                End If
                ' Only Cancel stops the deletion; any other dialog result goes ahead.
                If AdvConfirmBox.ShowDialog("Are you sure you wish to delete """ & s & """?", "Confirm Deletion", AdvMessageBoxIcon.Question) = Windows.Forms.DialogResult.Cancel Then Exit Sub

                ' The file record is deleted first, then the column's link to it, and only then is
                ' the in-memory column reset. AfterLoadingCustomColumnFile redraws the UI as if a
                ' column with no file had loaded.
                Main.daBoard.DeleteFile(column.FileSys)
                Main.daBoard.DeleteCustomColumnFile(column.CustomColumnSys)
                column.File = Nothing
                column.FileSys = 0
                defaultValue = Nothing
                AfterLoadingCustomColumnFile(column)
                HandleControlStates()
            End If
        Catch ex As Exception
            AdvMessageBox.Show(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Clears only the displayed path and defaultValue; no stored data is touched.
    ''' </summary>
    Private Sub btnVideoClear_Click(sender As Object, e As EventArgs) Handles btnVideoClear.Click
        Try
            txtVideoLocation.Text = ""
            defaultValue = Nothing
            HandleControlStates()
        Catch ex As Exception
            AdvMessageBox.Show(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Keeps the video options consistent. If both media control and play-immediately are off,
    ''' play-immediately is turned on. Both skip options need force-watch, so they are cleared when
    ''' force-watch is off. Each change raises that checkbox's own CheckedChanged handler.
    ''' </summary>
    Private Sub CorrectGuestVideoSettings()
        If Not chkGuestVideoAllowMediaControl.Checked AndAlso Not chkGuestVideoPlayImmediately.Checked Then
            chkGuestVideoPlayImmediately.Checked = True
        End If
        If Not chkGuestVideoForceWatch.Checked Then
            If chkGuestVideoAllowSkipIfWatchedXMinutes.Checked Then chkGuestVideoAllowSkipIfWatchedXMinutes.Checked = False
            If chkGuestVideoAllowSkipIfAlreadyWatched.Checked Then chkGuestVideoAllowSkipIfAlreadyWatched.Checked = False
        End If
    End Sub

    ''' <summary>
    ''' The two skip options exclude each other. Unchecking the other one raises its handler, which
    ''' finds itself unchecked and only refreshes states, so the calls do not loop.
    ''' </summary>
    Private Sub chkGuestVideoAllowSkipIfAlreadyWatched_CheckedChanged(sender As Object, e As EventArgs) Handles chkGuestVideoAllowSkipIfAlreadyWatched.CheckedChanged
        If chkGuestVideoAllowSkipIfAlreadyWatched.Checked AndAlso chkGuestVideoAllowSkipIfWatchedXMinutes.Checked Then
            chkGuestVideoAllowSkipIfWatchedXMinutes.Checked = False
        End If
        HandleControlStates()
    End Sub
    Private Sub chkGuestVideoAllowSkipIfWatchedXMinutes_CheckedChanged(sender As Object, e As EventArgs) Handles chkGuestVideoAllowSkipIfWatchedXMinutes.CheckedChanged
        If chkGuestVideoAllowSkipIfWatchedXMinutes.Checked AndAlso chkGuestVideoAllowSkipIfAlreadyWatched.Checked Then
            chkGuestVideoAllowSkipIfAlreadyWatched.Checked = False
        End If
        HandleControlStates()
    End Sub

    ''' <summary>
    ''' For example, unchecking allow media control while play-immediately is off switches
    ''' play-immediately on.
    ''' </summary>
    Private Sub videoControl_CheckedChanged(sender As Object, e As EventArgs) Handles chkGuestVideoForceWatch.CheckedChanged, chkGuestVideoAllowMediaControl.CheckedChanged
        CorrectGuestVideoSettings()
        HandleControlStates()
    End Sub

    ''' <summary>
    ''' Reuses a dialog instance held on Main, closing and replacing any existing one so each edit
    ''' starts from a fresh dialog. A missing profile is created with the current organization,
    ''' CurrentValue True and filter and display options 1. On Cancel neither the list nor the
    ''' collection changes.
    ''' </summary>
    Private Sub AddEditGuestHereToSeeProfile(Optional ByVal lvi As ListViewItem = Nothing, Optional ByVal guestHereToSeeProfile As BDGuestHereToSeeProfile = Nothing)
        Try
            If Main.AddEditGuestContactToSeeOptions Is Nothing Then
                Main.AddEditGuestContactToSeeOptions = New frmAddEditGuestContactToSeeOptions
            Else
                Try
                    Main.AddEditGuestContactToSeeOptions.Close()
                    Main.AddEditGuestContactToSeeOptions = Nothing
                    Main.AddEditGuestContactToSeeOptions = New frmAddEditGuestContactToSeeOptions
                Catch ex As Exception
                    ' A failure while replacing the old dialog is reported, but the method carries
                    ' on with whatever instance Main now holds.
                    AdvMessageBox.Show(New Exception("Errors occured, see Details", ex))
                End Try
            End If
            If guestHereToSeeProfile Is Nothing Then
                guestHereToSeeProfile = New BDGuestHereToSeeProfile() With {.OrganizationSys = g_OrganizationSys,
                                                                     .CurrentValue = True,
                                                                     .FilterTypeOption = 1,
                                                                     .DisplayTypeOption = 1}
            End If
            'Here-To-See Incorporation
            'assign the client guest profile to the old popup so we can reuse it
            Main.AddEditGuestContactToSeeOptions.HereToSeeProfile = guestHereToSeeProfile

            If Main.AddEditGuestContactToSeeOptions.ShowDialog() = DialogResult.Cancel Then Exit Sub
            ' A new profile gets a new row whose Tag is then taken from the dialog's
            ' HereToSeeProfile. That same object is added to HereToSeeProfiles, keeping the two
            ' lists matched. An existing row is refreshed in place.
            If lvi Is Nothing Then
                lvi = New ListViewItem
                UpdateHereToSeeProfileListViewItem(lvi, guestHereToSeeProfile)
                lvi.Tag = Main.AddEditGuestContactToSeeOptions.HereToSeeProfile
                HereToSeeProfiles.Add(Main.AddEditGuestContactToSeeOptions.HereToSeeProfile)
                lstHereToSeeProfiles.Items.Add(lvi)
            Else
                UpdateHereToSeeProfileListViewItem(lvi, guestHereToSeeProfile)
            End If
            lstHereToSeeProfiles.FocusedItem = lvi
            lvi.Selected = True
            lstHereToSeeProfiles.Focus()
        Catch ex As Exception
            AdvMessageBox.Show(New Exception("Errors occured, see Details", ex))
        End Try
    End Sub

    ''' <summary>
    ''' A new ListViewItem has one subitem, so four empty ones are added to reach index 4. Subitem
    ''' 0, the item's own text, is left as is. ShowAll is read through .Value, so it must have a
    ''' value.
    ''' </summary>
    Private Sub UpdateHereToSeeProfileListViewItem(lvi As ListViewItem, profile As BDGuestHereToSeeProfile)
        While lvi.SubItems.Count < 5
            lvi.SubItems.Add("")
        End While
        lvi.SubItems(1).Text = profile.ProfileName
        lvi.SubItems(2).Text = profile.FilterTypeName
        lvi.SubItems(3).Text = CStr(IIf(profile.ShowAll.Value, "All", "Filtered"))
        lvi.SubItems(4).Text = profile.DisplayTypeName

        lvi.Tag = profile
    End Sub

    ''' <summary>
    ''' Rebuilds the list from HereToSeeProfiles between SuspendLayout and a ResumeLayout in
    ''' Finally. Default profiles are inserted at index 0, so each later default goes above the
    ''' earlier ones.
    ''' </summary>
    Private Sub FillHereToSeeProfilesList(Optional ByVal checkedGuestHereToSeeProfileSys As Integer? = Nothing)
        lstHereToSeeProfiles.SuspendLayout()
        Try
            lstHereToSeeProfiles.Items.Clear()
            For Each profile As BDGuestHereToSeeProfile In HereToSeeProfiles
                Dim lvi As New ListViewItem
                UpdateHereToSeeProfileListViewItem(lvi, profile)
                ' Rows are checked only when a key is given. For key 7, only the profile with key
                ' 7 is checked.
                If checkedGuestHereToSeeProfileSys IsNot Nothing Then lvi.Checked = (profile.GuestHereToSeeProfileSys = checkedGuestHereToSeeProfileSys)

                If profile.DefaultProfile = True Then
                    lstHereToSeeProfiles.Items.Insert(0, lvi)
                Else
                    lstHereToSeeProfiles.Items.Add(lvi)
                End If
            Next
            ' If no row ended up checked, the top row is checked, which is the last default
            ' profile inserted whenever one exists.
            If lstHereToSeeProfiles.CheckedItems.Count = 0 AndAlso lstHereToSeeProfiles.Items.Count > 0 Then
                lstHereToSeeProfiles.Items(0).Checked = True
            End If
            If lstHereToSeeProfiles.CheckedItems.Count > 0 AndAlso lstHereToSeeProfiles.SelectedIndices.Count > 0 Then
                lstHereToSeeProfiles.FocusedItem = lstHereToSeeProfiles.SelectedItems(0)
                lstHereToSeeProfiles.EnsureVisible(lstHereToSeeProfiles.SelectedIndices(0))
            End If
        Finally
            lstHereToSeeProfiles.ResumeLayout()
        End Try
    End Sub

    ''' <summary>
    ''' Passing Nothing for both arguments makes the shared routine create a new profile and append
    ''' a new row.
    ''' </summary>
    Private Sub btnHereToSeeProfileNew_Click(sender As Object, e As EventArgs) Handles btnHereToSeeProfileNew.Click
        Try
            AddEditGuestHereToSeeProfile(Nothing, Nothing)
        Catch ex As Exception
            AdvMessageBox.Show(ex, "Error Creating New Profile", AdvMessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' The default profile cannot be deleted. The database delete runs before the profile leaves
    ''' the collection and the list, so a failure there leaves both unchanged. Afterwards the first
    ''' remaining row is selected.
    ''' </summary>
    Private Sub btnHereToSeeProfileDelete_Click(sender As Object, e As EventArgs) Handles btnHereToSeeProfileDelete.Click
        Try
            If lstHereToSeeProfiles.SelectedItems.Count = 0 Then Return
            Dim guestHereToSeeProfile As BDGuestHereToSeeProfile = CType(lstHereToSeeProfiles.SelectedItems(0).Tag, BDGuestHereToSeeProfile)
            If guestHereToSeeProfile Is Nothing Then Return
            If guestHereToSeeProfile.DefaultProfile = True Then
                AdvMessageBox.Show("Sorry, you cannot delete the Default Profile in the system!", "Error Deleting Profile", AdvMessageBoxIcon.Error)
                Return
            End If
            If AdvConfirmBox.ShowDialog(String.Format("Are you sure you want to permanently delete selected profile '{0}'?", guestHereToSeeProfile.ProfileName), "Confirm Deletion", AdvMessageBoxIcon.Question) = DialogResult.Cancel Then Return
            Main.daBoard.DeleteGuestHereToSeeProfile(guestHereToSeeProfile.GuestHereToSeeProfileSys)
            HereToSeeProfiles.Remove(guestHereToSeeProfile)
            lstHereToSeeProfiles.Items.Remove(lstHereToSeeProfiles.SelectedItems(0))

            If lstHereToSeeProfiles.Items.Count > 0 Then
                lstHereToSeeProfiles.FocusedItem = lstHereToSeeProfiles.Items(0)
                lstHereToSeeProfiles.Items(0).Selected = True
                lstHereToSeeProfiles.EnsureVisible(0)
                lstHereToSeeProfiles.Focus()
            End If
        Catch ex As Exception
            AdvMessageBox.Show(ex, "Error Deleting Profile", AdvMessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Passes the selected row and its tagged profile, so the shared routine updates that row in
    ''' place rather than adding one.
    ''' </summary>
    Private Sub btnHereToSeeProfileEdit_Click(sender As Object, e As EventArgs) Handles btnHereToSeeProfileEdit.Click
        Try
            If lstHereToSeeProfiles.SelectedItems.Count = 0 Then Return
            Dim guestHereToSeeProfile As BDGuestHereToSeeProfile = CType(lstHereToSeeProfiles.SelectedItems(0).Tag, BDGuestHereToSeeProfile)
            If guestHereToSeeProfile Is Nothing Then Return
            AddEditGuestHereToSeeProfile(lstHereToSeeProfiles.SelectedItems(0), guestHereToSeeProfile)
            lstHereToSeeProfiles.Focus()
        Catch ex As Exception
            AdvMessageBox.Show(ex, "Error Editing Profile", AdvMessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' The clone call does not return the new key here, so all of the organization's profiles are
    ''' reloaded. Any whose key is not already in HereToSeeProfiles is appended. With local keys 1
    ''' and 2 and a server list of 1, 2 and 3, only 3 is added.
    ''' </summary>
    Private Sub btnHereToSeeProfileClone_Click(sender As Object, e As EventArgs) Handles btnHereToSeeProfileClone.Click
        Try
            If lstHereToSeeProfiles.SelectedItems.Count = 0 Then Return
            Dim guestHereToSeeProfile As BDGuestHereToSeeProfile = CType(lstHereToSeeProfiles.SelectedItems(0).Tag, BDGuestHereToSeeProfile)
            If guestHereToSeeProfile Is Nothing Then Return


            Main.daBoard.CloneGuestHereToSeeProfile(guestHereToSeeProfile.GuestHereToSeeProfileSys)

            Dim guestHereToSeeProfilesDS As DataSet = Main.daBoard.GetGuestHereToSeeProfiles(g_OrganizationSys)
            Dim guestHereToSeeProfiles As List(Of BDGuestHereToSeeProfile) = guestHereToSeeProfilesDS.ToList(Of BDGuestHereToSeeProfile)
            guestHereToSeeProfiles = guestHereToSeeProfiles.Where(Function(x)
                                                                      Return HereToSeeProfiles.FirstOrDefault(Function(dd) dd.GuestHereToSeeProfileSys = x.GuestHereToSeeProfileSys) Is Nothing
                                                                  End Function).ToList

            If guestHereToSeeProfiles.Count > 0 Then
                HereToSeeProfiles.AddRange(guestHereToSeeProfiles)
                ' Clones are appended at the end without the default-first ordering of
                ' FillHereToSeeProfilesList. UpdateHereToSeeProfileListViewItem sets each row's
                ' Tag.
                For Each profile As BDGuestHereToSeeProfile In guestHereToSeeProfiles
                    Dim lvi As New ListViewItem
                    UpdateHereToSeeProfileListViewItem(lvi, profile)
                    lstHereToSeeProfiles.Items.Add(lvi)
                Next
            End If
            ' The last row is selected so a newly appended clone is shown and focused.
            If lstHereToSeeProfiles.Items.Count > 0 Then
                lstHereToSeeProfiles.FocusedItem = lstHereToSeeProfiles.Items(lstHereToSeeProfiles.Items.Count - 1)
                lstHereToSeeProfiles.FocusedItem.Selected = True
                lstHereToSeeProfiles.EnsureVisible(lstHereToSeeProfiles.Items.Count - 1)

                lstHereToSeeProfiles.Focus()
            End If
        Catch ex As Exception
            AdvMessageBox.Show(ex, "Error Cloning Profile", AdvMessageBoxIcon.Error)
        End Try
    End Sub
End Class
