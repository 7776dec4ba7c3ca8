' Handles the attachment of the current custom column, the guest video options and the list of
' here-to-see profiles on this form. Uploading a document or web page stores it through
' Main.daBoard right away, downloading writes the column's in-memory File.FileData to disk, and
' deleting removes the stored file and the column link on the server. CurrentCustomColumn() and
' defaultValue are shared by the file and video handlers, and most of them finish by calling
' HandleControlStates. HereToSeeProfiles and lstHereToSeeProfiles are kept in step by hand, with
' each list item's Tag holding its profile object. The list views are owner-drawn with a filled
' header and shaded odd rows.
Imports DAEIOBoard
Imports DAEIOBoard.BasicData
Imports HelperLibrary
Imports System.IO
Imports System.Text.RegularExpressions
Imports CefSharp
Imports CefSharp.WinForms

Partial Public Class frmAddEditGuestQuestion
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Reads the whole file into memory for btnFileUpload_Click. The size check runs before the
    ''' file is opened, so a file of 1,048,576 bytes passes and one of 1,048,577 bytes throws an
    ''' ArgumentException whose message gives only the file name, not the path.
    ''' </summary>
    Private Function LoadFile(ByVal filename As String) As Byte()
        Dim lcFileInfoFile As New IO.FileInfo(filename)
        If lcFileInfoFile.Length > 1024 * 1024 Then Throw New ArgumentException(String.Format("The file '{0}' size cannot exceed 1 MB.", IO.Path.GetFileName(filename)))

        Dim bytes() As Byte
        Using reader As New BinaryReader(New FileStream(filename, FileMode.Open))
            ' ReDim takes an upper bound, so Length - 1 gives exactly Length elements; a 0-byte
            ' file gives ReDim bytes(-1), an empty array. CInt cannot overflow here because the
            ' length was already capped at 1,048,576.
            ReDim bytes(CInt(lcFileInfoFile.Length) - 1)
            reader.Read(bytes, 0, bytes.Length)
        End Using

        Return bytes
    End Function

    ''' <summary>
    ''' Writes only what is already held in lcCustomColumn.File.FileData and fetches nothing from
    ''' the server. With no current column, no File or no FileData, the handler ends without opening
    ''' a dialog or showing a message.
    ''' </summary>
    Private Sub btnFileDownload_Click(sender As Object, e As EventArgs) Handles btnAgreementDownload.Click, btnWebPageViewerDownload.Click
        Try
            Dim lcCustomColumn As BDCustomColumns = Me.CurrentCustomColumn()
            If lcCustomColumn Is Nothing OrElse
                    lcCustomColumn.File Is Nothing OrElse
                    lcCustomColumn.File.FileData Is Nothing Then
                Exit Try
            End If

            ' The suggested name is set only when OriginalFileName has text; otherwise the dialog
            ' keeps whatever name it had from earlier use.
            If Not String.IsNullOrWhiteSpace(lcCustomColumn.File.OriginalFileName) Then sfdFileDownload.FileName = lcCustomColumn.File.OriginalFileName

            ' The filters match the ones used for upload in btnFileUpload_Click, so a placeholder
            ' file offers PDF/TIFF, HTML offers HTML/TXT and a video offers the listed video
            ' types.
            If lcCustomColumn.SettingValueType = ENSettingValueType.SVT_GuestQuestionPlaceHolderFile Then
                sfdFileDownload.Filter = "PDF/TIFF Files (*.pdf;*.tiff)|*.pdf;*.tif;*.tiff"
            ElseIf lcCustomColumn.SettingValueType = ENSettingValueType.SVT_GuestQuestionPlaceHolderHtml Then
                sfdFileDownload.Filter = "Html/Txt Files (*.html;*.txt)|*.html;*.txt|All Files|*.*"
            ElseIf lcCustomColumn.SettingValueType = ENSettingValueType.SVT_GuestVideo Then
                sfdFileDownload.Filter = "Video Files|*.wmv;*.avi;*.mpeg;*.mov;*.mp4|All Files (*.*)|*.*"
            Else
                sfdFileDownload.Filter = "All Files|*.*"
            End If

            If sfdFileDownload.ShowDialog() = Windows.Forms.DialogResult.OK Then
                ' FileMode.Create replaces an existing file at the chosen path, truncating it
                ' before the bytes are written.
                Using lcFileStream As FileStream = New FileStream(sfdFileDownload.FileName, System.IO.FileMode.Create)
                    lcFileStream.Write(lcCustomColumn.File.FileData, 0, lcCustomColumn.File.FileData.Length)
                End Using
            End If
        Catch ex As Exception
            ' Errors are shown to the user and not rethrown, so a failed write leaves the form
            ' open and unchanged.
            AdvMessageBox.Show(ex)
        End Try
    End Sub

    ''' <summary>
    ''' A video is only referenced by its local path in txtVideoLocation, with no size check or
    ''' upload. A document or web page is read, limited to 1 MB and stored through daBoard right
    ''' away, before the form is saved. defaultValue takes the full local path in both cases, for a
    ''' document only once it is stored.
    ''' </summary>
    Private Sub btnFileUpload_Click(sender As Object, e As EventArgs) Handles btnWebPageViewerUpload.Click, btnAgreementUpload.Click, btnVideoBrowse.Click
        ' Both are declared outside the Try so that the Finally block can release them on success,
        ' on failure and on an early Exit Try.
        Dim lcBytes() As Byte = Nothing
        Dim lcDataSet As DataSet = Nothing

        Try
            Dim lcCustomColumn As BDCustomColumns = Me.CurrentCustomColumn()

            If lcCustomColumn Is Nothing Then Exit Try

            ' Title and filter depend only on SettingValueType, so the same dialog instance serves
            ' all three buttons that share this handler.
            If lcCustomColumn.SettingValueType = ENSettingValueType.SVT_GuestVideo Then
                ofdFileUpload.Title = "Select Video"
            Else
                ofdFileUpload.Title = "Upload File"
            End If

            If lcCustomColumn.SettingValueType = ENSettingValueType.SVT_GuestQuestionPlaceHolderFile Then
                ofdFileUpload.Filter = "PDF/TIFF Files (*.pdf;*.tiff)|*.pdf;*.tif;*.tiff"
            ElseIf lcCustomColumn.SettingValueType = ENSettingValueType.SVT_GuestQuestionPlaceHolderHtml Then
                ofdFileUpload.Filter = "Html/Txt Files (*.html;*.txt)|*.html;*.txt|All Files|*.*"
            ElseIf lcCustomColumn.SettingValueType = ENSettingValueType.SVT_GuestVideo Then
                ofdFileUpload.Filter = "Video Files|*.wmv;*.avi;*.mpeg;*.mov;*.mp4|All Files (*.*)|*.*"
            Else
                ofdFileUpload.Filter = "All Files|*.*"
            End If

            If ofdFileUpload.ShowDialog() = DialogResult.OK Then
                If lcCustomColumn.SettingValueType = ENSettingValueType.SVT_GuestVideo Then
                    ' For a video, the chosen path is recorded in defaultValue and shown in
                    ' txtVideoLocation, and LoadFile is not called, so the 1 MB limit does not
                    ' apply.
                    defaultValue = ofdFileUpload.FileName()
                    txtVideoLocation.Text = ofdFileUpload.FileName
                Else
                    ' LoadFile can throw for an oversized file. The Catch below then shows the
                    ' error, and no server call or state change takes place.
                    lcBytes = LoadFile(ofdFileUpload.FileName)
                    ' Only the file name without its directory is sent along with the bytes, keyed
                    ' by the column's CustomColumnSys.
                    lcDataSet = Main.daBoard.UpdateCustomColumnFile(lcCustomColumn.CustomColumnSys,
                                Path.GetFileName(ofdFileUpload.FileName), lcBytes, Nothing, True, Nothing)
                    ' The new FileSys is taken from the FileSys column of the first row of the
                    ' first table. If any table, row or column is missing, it falls back to 0. For
                    ' example, a result row with FileSys = 42 sets lcCustomColumn.FileSys to 42.
                    If Not lcDataSet Is Nothing AndAlso
                            lcDataSet.Tables.Count > 0 AndAlso
                            lcDataSet.Tables(0).Rows.Count > 0 AndAlso
                            lcDataSet.Tables(0).Columns.Contains("FileSys") Then
                        lcCustomColumn.FileSys = Convert.ToInt32(lcDataSet.Tables(0).Rows(0)("FileSys"))
                    Else
                        lcCustomColumn.FileSys = 0
                    End If
                    defaultValue = ofdFileUpload.FileName()
                    ' Clearing File makes btnFileDownload_Click return without writing until File
                    ' is set again. DefaultValue_Changed is then invoked directly, and
                    ' RunBWLoadFileAsync is started after the new FileSys is in place.
                    lcCustomColumn.File = Nothing
                    DefaultValue_Changed(Me, EventArgs.Empty)
                    RunBWLoadFileAsync()
                End If

                ' Runs only after the dialog was confirmed; cancelling leaves the column,
                ' defaultValue and the controls as they were.
                HandleControlStates()
            End If
        Catch ex As Exception
            AdvMessageBox.Show(ex)
        Finally
            ' The DataSet returned by UpdateCustomColumnFile is disposed here whether the upload
            ' succeeded or threw.
            lcBytes = Nothing
            If Not lcDataSet Is Nothing Then
                lcDataSet.Dispose()
                lcDataSet = Nothing
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Requires FileSys &gt; 0, so a column with no stored file is ignored without a prompt. The
    ''' name in the confirmation comes from the text box that matches the column type.
    ''' </summary>
    Private Sub btnFileDeleteFile_Click(sender As Object, e As EventArgs) Handles btnAgreementDelete.Click, btnWebPageViewerDeleteFile.Click
        Try
            Dim lcCustomColumn As BDCustomColumns = Me.CurrentCustomColumn()

            If lcCustomColumn Is Nothing OrElse lcCustomColumn.FileSys <= 0 Then Exit Try

            Dim lcFileName As String = ""

            If lcCustomColumn.SettingValueType = ENSettingValueType.SVT_GuestQuestionPlaceHolderFile Then
                lcFileName = txtAgreement.Text
            ElseIf lcCustomColumn.SettingValueType = ENSettingValueType.SVT_GuestQuestionPlaceHolderHtml Then
                lcFileName = txtWebPageViewerStaticFile.Text
            End If
            If AdvConfirmBox.ShowDialog("Are you sure you wish to delete """ & lcFileName & """?", "Confirm Deletion", AdvMessageBoxIcon.Warning) _
                        = DialogResult.Cancel Then
                Exit Try
            End If
            ' The stored file is deleted by FileSys first, then the column link by
            ' CustomColumnSys. If either call throws, the lines below do not run, so the local
            ' column keeps its File and FileSys.
            Main.daBoard.DeleteFile(lcCustomColumn.FileSys)
            Main.daBoard.DeleteCustomColumnFile(lcCustomColumn.CustomColumnSys)
            ' After the server deletes succeed, the local column and defaultValue are cleared, and
            ' AfterLoadingCustomColumnFile is called with the emptied column.
            lcCustomColumn.File = Nothing
            lcCustomColumn.FileSys = 0
            defaultValue = Nothing
            AfterLoadingCustomColumnFile(lcCustomColumn)
            HandleControlStates()
        Catch ex As Exception
            AdvMessageBox.Show(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Clearing a video only empties the text box and defaultValue; no server call is made, since a
    ''' video is stored only as a path.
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

#Region "Guest Video Group"
    ''' <summary>
    ''' Enforces two rules. At least one of "allow media control" and "play immediately" must be on,
    ''' so if both are off, "play immediately" is turned back on. Both skip options require "force
    ''' watch", so unchecking it clears them. For example, unchecking media control while "play
    ''' immediately" is off checks "play immediately".
    ''' </summary>
    Private Sub CorrectGuestVideoSettings()
        If Not chkGuestVideoAllowMediaControl.Checked AndAlso Not chkGuestVideoPlayImmediately.Checked Then
            chkGuestVideoPlayImmediately.Checked = True
        End If

        If Not chkGuestVideoForceWatch.Checked Then
            If chkGuestVideoAllowSkipIfWatchedXMinutes.Checked Then
                chkGuestVideoAllowSkipIfWatchedXMinutes.Checked = False
            End If
            If chkGuestVideoAllowSkipIfAlreadyWatched.Checked Then
                chkGuestVideoAllowSkipIfAlreadyWatched.Checked = False
            End If
        End If
    End Sub

    ''' <summary>
    ''' The two skip options are mutually exclusive. Unchecking the other box fires its own
    ''' CheckedChanged, which then only calls HandleControlStates because that box is now unchecked,
    ''' so the two handlers do not loop.
    ''' </summary>
    Private Sub chkGuestVideoAllowSkipIfAlreadyWatched_CheckedChanged(sender As Object, e As EventArgs) Handles chkGuestVideoAllowSkipIfAlreadyWatched.CheckedChanged
        If chkGuestVideoAllowSkipIfAlreadyWatched.Checked Then
            If chkGuestVideoAllowSkipIfWatchedXMinutes.Checked Then chkGuestVideoAllowSkipIfWatchedXMinutes.Checked = False
        End If
        HandleControlStates()
    End Sub

    Private Sub chkGuestVideoAllowSkipIfWatchedXMinutes_CheckedChanged(sender As Object, e As EventArgs) Handles chkGuestVideoAllowSkipIfWatchedXMinutes.CheckedChanged
        If chkGuestVideoAllowSkipIfWatchedXMinutes.Checked Then
            If chkGuestVideoAllowSkipIfAlreadyWatched.Checked Then chkGuestVideoAllowSkipIfAlreadyWatched.Checked = False
        End If
        HandleControlStates()
    End Sub

    ''' <summary>
    ''' Shared by the media-control and force-watch boxes, because changing either can break a rule
    ''' that CorrectGuestVideoSettings restores.
    ''' </summary>
    Private Sub videoControl_CheckedChanged(sender As Object, e As EventArgs) Handles chkGuestVideoAllowMediaControl.CheckedChanged, chkGuestVideoForceWatch.CheckedChanged
        CorrectGuestVideoSettings()
        HandleControlStates()
    End Sub
#End Region

#Region "Here To See Profile"
    ''' <summary>
    ''' Shows the profile dialog and applies the result to the list. With no ListViewItem, a
    ''' confirmed profile is appended to HereToSeeProfiles and to the list. With an item, that
    ''' item's columns are rewritten in place. The dialog instance lives in
    ''' Main.AddEditGuestContactToSeeOptions and is closed and recreated on each call. If Close
    ''' throws, the error is shown and the existing instance is reused.
    ''' </summary>
    Private Sub AddEditGuestHereToSeeProfile(Optional ByVal lvi As ListViewItem = Nothing, Optional ByVal guestHereToSeeProfile As BDGuestHereToSeeProfile = Nothing)
        Try

            If Main.AddEditGuestContactToSeeOptions Is Nothing Then
                Main.AddEditGuestContactToSeeOptions = New frmAddEditGuestContactToSeeOptions()
            Else

                Try
                    Main.AddEditGuestContactToSeeOptions.Close()
                    Main.AddEditGuestContactToSeeOptions = Nothing
                    Main.AddEditGuestContactToSeeOptions = New frmAddEditGuestContactToSeeOptions()
                Catch ex As Exception
                    AdvMessageBox.Show(New Exception("Errors occurred, see Details", ex))
                End Try
            End If

            If guestHereToSeeProfile Is Nothing Then
                ' A new profile starts for the current organization as current, allowing all
                ' contacts and showing all badge detail.
                guestHereToSeeProfile = New BDGuestHereToSeeProfile() With {.OrganizationSys = Main.g_OrganizationSys, .CurrentValue = True, .FilterTypeOption = VisitorContactToSeeOptions.AllowAll, .DisplayTypeOption = VisitorContactToSeeDisplayOptions.AllBadgeDetail}
            End If

            Main.AddEditGuestContactToSeeOptions.HereToSeeProfile = guestHereToSeeProfile

            ' Only Cancel aborts; any other dialog result is treated as accepted.
            If Main.AddEditGuestContactToSeeOptions.ShowDialog() = DialogResult.Cancel Then Return

            If lvi Is Nothing Then
                lvi = New ListViewItem()
                UpdateHereToSeeProfileListViewItem(lvi, guestHereToSeeProfile)
                ' The Tag and the HereToSeeProfiles entry come from the dialog's HereToSeeProfile
                ' property read after it closes. The columns are filled from the local
                ' guestHereToSeeProfile.
                lvi.Tag = Main.AddEditGuestContactToSeeOptions.HereToSeeProfile
                HereToSeeProfiles.Add(Main.AddEditGuestContactToSeeOptions.HereToSeeProfile)
                lstHereToSeeProfiles.Items.Add(lvi)
            Else
                UpdateHereToSeeProfileListViewItem(lvi, guestHereToSeeProfile)
            End If

            ' The new or edited item is focused and selected so that Edit, Delete and Clone act on
            ' it next.
            lstHereToSeeProfiles.FocusedItem = lvi
            lvi.Selected = True
            lstHereToSeeProfiles.Focus()

        Catch ex As Exception
            AdvMessageBox.Show(New Exception("Errors occurred, see Details", ex))

        End Try

    End Sub

    ''' <summary>
    ''' Pads the item to five subitems so that indexes 1 to 4 exist. For example, a new ListViewItem
    ''' has one subitem, so four are added. The item text in column 0 is not set. A null ShowAll
    ''' counts as False and shows "Filtered". The Tag is set so the button handlers can recover the
    ''' profile.
    ''' </summary>
    Private Sub UpdateHereToSeeProfileListViewItem(ByVal lvi As ListViewItem, ByVal profile As BDGuestHereToSeeProfile)
        While lvi.SubItems.Count < 5
            lvi.SubItems.Add("")
        End While
        lvi.SubItems(1).Text = profile.ProfileName
        lvi.SubItems(2).Text = profile.FilterTypeName
        lvi.SubItems(3).Text = IIf(profile.ShowAll.GetValueOrDefault(), "All", "Filtered")
        lvi.SubItems(4).Text = profile.DisplayTypeName
        lvi.Tag = profile
    End Sub
    ''' <summary>
    ''' Rebuilds the list from HereToSeeProfiles. When a profile id is given, only the matching item
    ''' is checked. Default profiles are inserted at index 0, so with several defaults the last one
    ''' processed ends up first.
    ''' </summary>
    Private Sub FillHereToSeeProfilesList(Optional ByVal checkedGuestHereToSeeProfileSys As Integer? = Nothing)
        lstHereToSeeProfiles.SuspendLayout()
        Try

            lstHereToSeeProfiles.Items.Clear()

            For Each profile As BDGuestHereToSeeProfile In HereToSeeProfiles
                Dim lvi As New ListViewItem()
                UpdateHereToSeeProfileListViewItem(lvi, profile)
                If Not checkedGuestHereToSeeProfileSys Is Nothing Then
                    lvi.Checked = (profile.GuestHereToSeeProfileSys = checkedGuestHereToSeeProfileSys.Value)
                End If
                If profile.DefaultProfile Then
                    lstHereToSeeProfiles.Items.Insert(0, lvi)
                Else
                    lstHereToSeeProfiles.Items.Add(lvi)
                End If
            Next
            ' If nothing ended up checked, the first item is checked; that is a default profile
            ' whenever one exists.
            If lstHereToSeeProfiles.CheckedItems.Count = 0 AndAlso lstHereToSeeProfiles.Items.Count > 0 Then
                lstHereToSeeProfiles.Items(0).Checked = True
            End If
            If lstHereToSeeProfiles.CheckedItems.Count > 0 AndAlso lstHereToSeeProfiles.SelectedIndices.Count > 0 Then
                lstHereToSeeProfiles.FocusedItem = lstHereToSeeProfiles.SelectedItems(0)
                lstHereToSeeProfiles.EnsureVisible(lstHereToSeeProfiles.SelectedIndices(0))
            End If
        Finally
            ' ResumeLayout sits in Finally so the list is not left suspended if building an item
            ' throws.
            lstHereToSeeProfiles.ResumeLayout()

        End Try
    End Sub


    Private Sub btnHereToSeeProfileNew_Click(sender As Object, e As EventArgs) Handles btnHereToSeeProfileNew.Click
        Try
            AddEditGuestHereToSeeProfile()
        Catch ex As Exception
            AdvMessageBox.Show(ex, "Error Creating New Profile", AdvMessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' The default profile cannot be deleted. The server delete runs first, and the profile leaves
    ''' HereToSeeProfiles and the list only if that call returns without throwing.
    ''' </summary>
    Private Sub btnHereToSeeProfileDelete_Click(sender As Object, e As EventArgs) Handles btnHereToSeeProfileDelete.Click
        Try
            If lstHereToSeeProfiles.SelectedItems.Count = 0 Then Return
            Dim profile As BDGuestHereToSeeProfile = CType(lstHereToSeeProfiles.SelectedItems(0).Tag, BDGuestHereToSeeProfile)

            If profile Is Nothing Then Return

            If profile.DefaultProfile Then
                AdvMessageBox.Show("Sorry, you cannot delete the Default Profile in the system!", "Error Deleting Profile", AdvMessageBoxIcon.Error)
                Return
            End If

            If AdvConfirmBox.ShowDialog(String.Format("Are you sure you want to permanently delete selected profile '{0}'?", profile.ProfileName), "Confirm Deletion", AdvMessageBoxIcon.Warning) = DialogResult.Cancel Then Return

            Main.daBoard.DeleteGuestHereToSeeProfile(profile.GuestHereToSeeProfileSys)
            HereToSeeProfiles.Remove(profile)
            lstHereToSeeProfiles.Items.Remove(lstHereToSeeProfiles.SelectedItems(0))

            ' After a delete, the selection moves to the first item, if any remain.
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

    Private Sub btnHereToSeeProfileEdit_Click(sender As Object, e As EventArgs) Handles btnHereToSeeProfileEdit.Click
        Try
            If lstHereToSeeProfiles.SelectedItems.Count = 0 Then Return
            Dim profile As BDGuestHereToSeeProfile = CType(lstHereToSeeProfiles.SelectedItems(0).Tag, BDGuestHereToSeeProfile)

            If profile Is Nothing Then Return

            ' Passing the selected item makes AddEditGuestHereToSeeProfile update it in place
            ' instead of appending a new row.
            AddEditGuestHereToSeeProfile(lstHereToSeeProfiles.SelectedItems(0), profile)
            lstHereToSeeProfiles.Focus()

        Catch ex As Exception
            AdvMessageBox.Show(ex, "Error Editing Profile", AdvMessageBoxIcon.Error)

        End Try
    End Sub

    Private Sub btnHereToSeeProfileClone_Click(sender As Object, e As EventArgs) Handles btnHereToSeeProfileClone.Click
        Try
            If lstHereToSeeProfiles.SelectedItems.Count = 0 Then Return
            Dim profile As BDGuestHereToSeeProfile = CType(lstHereToSeeProfiles.SelectedItems(0).Tag, BDGuestHereToSeeProfile)

            If profile Is Nothing Then Return

            ' The clone is made on the server and is not returned. The full profile list for the
            ' organization is then reloaded, and only profiles whose GuestHereToSeeProfileSys is
            ' not already in HereToSeeProfiles are appended. For example, local ids 1, 2, 3 and
            ' server ids 1, 2, 3, 7 add only 7.
            Main.daBoard.CloneGuestHereToSeeProfile(profile.GuestHereToSeeProfileSys)

            Dim lcGuestHereToSeeProfiles As List(Of BDGuestHereToSeeProfile) = DataSetEx.ToList(Of BDGuestHereToSeeProfile)(Main.daBoard.GetGuestHereToSeeProfiles(Main.g_OrganizationSys))
            lcGuestHereToSeeProfiles = lcGuestHereToSeeProfiles.Where(Function(x) HereToSeeProfiles.FirstOrDefault(Function(p) p.GuestHereToSeeProfileSys = x.GuestHereToSeeProfileSys) Is Nothing).ToList()
            If lcGuestHereToSeeProfiles.Count > 0 Then
                HereToSeeProfiles.AddRange(lcGuestHereToSeeProfiles)
                For Each newProfile In lcGuestHereToSeeProfiles
                    Dim lvi = New ListViewItem()
                    UpdateHereToSeeProfileListViewItem(lvi, newProfile)
                    lstHereToSeeProfiles.Items.Add(lvi)
                Next
            End If

            ' The last item is selected, which is the most recently appended profile when any were
            ' added.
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
#End Region

    ''' <summary>
    ''' Only refreshes control states; the checkbox value is read elsewhere.
    ''' </summary>
    Private Sub chkAutoPopulate_CheckedChanged(sender As Object, e As EventArgs) Handles chkAutoPopulate.CheckedChanged
        HandleControlStates()
    End Sub

    Private Sub pbLoader_Click(sender As Object, e As EventArgs) Handles pbLoader.Click

    End Sub

    ''' <summary>
    ''' Lets the list draw normally but gives odd-indexed rows (1, 3, 5, ...) a light background.
    ''' UseItemStyleForSubItems makes every column of the row use that colour. Even rows keep their
    ''' own BackColor.
    ''' </summary>
    Private Sub lstOptions_DrawItem(sender As Object, e As DrawListViewItemEventArgs) Handles lstOptions.DrawItem
        e.DrawDefault = True
        If e.ItemIndex Mod 2 = 1 Then
            e.Item.BackColor = Color.FromArgb(247, 249, 252)
            e.Item.UseItemStyleForSubItems = True
        End If
    End Sub

    ''' <summary>
    ''' Fills the header cell with a solid colour and draws its text in white inside the same
    ''' bounds. The brush is disposed right after the fill because only Brushes.White is needed for
    ''' the text.
    ''' </summary>
    Private Sub lstOptions_DrawColumnHeader(sender As Object, e As DrawListViewColumnHeaderEventArgs) Handles lstOptions.DrawColumnHeader
        Dim myNewBackgroundBrush As Object
        myNewBackgroundBrush = New SolidBrush(Color.FromArgb(8, 65, 120))
        e.Graphics.FillRectangle(myNewBackgroundBrush, e.Bounds)
        CType(myNewBackgroundBrush, IDisposable).Dispose()
        e.Graphics.DrawString(e.Header.Text, e.Font,
            Brushes.White,
            e.Bounds)
    End Sub

    ''' <summary>
    ''' Same header drawing as lstOptions, so both lists share one look.
    ''' </summary>
    Private Sub lstHereToSeeProfiles_DrawColumnHeader(sender As Object, e As DrawListViewColumnHeaderEventArgs) Handles lstHereToSeeProfiles.DrawColumnHeader
        Dim myNewBackgroundBrush As Object
        myNewBackgroundBrush = New SolidBrush(Color.FromArgb(8, 65, 120))
        e.Graphics.FillRectangle(myNewBackgroundBrush, e.Bounds)
        CType(myNewBackgroundBrush, IDisposable).Dispose()
        e.Graphics.DrawString(e.Header.Text, e.Font,
            Brushes.White,
            e.Bounds)
    End Sub

    ''' <summary>
    ''' Same alternate-row shading as lstOptions_DrawItem, applied to the profile list.
    ''' </summary>
    Private Sub lstHereToSeeProfiles_DrawItem(sender As Object, e As DrawListViewItemEventArgs) Handles lstHereToSeeProfiles.DrawItem
        e.DrawDefault = True
        If e.ItemIndex Mod 2 = 1 Then
            e.Item.BackColor = Color.FromArgb(247, 249, 252)
            e.Item.UseItemStyleForSubItems = True
        End If
    End Sub
End Class
