Imports DAEIOBoard
Imports DAEIOBoard.BasicData

''' <summary>
''' Edits one visitor "who to see" profile in place: its name, how the people to see are filtered
''' and shown, and whether all are shown. The caller sets HereToSeeProfile before ShowDialog and
''' reads it back when the result is OK; Cancel leaves the profile unchanged.
''' </summary>
Public Class frmAddEditGuestContactToSeeOptions

    ''' <summary>
    ''' Load replaces a Nothing value with a new profile for the current organization marked as
    ''' current, so Save always has an object to write into.
    ''' </summary>
    Public Property HereToSeeProfile As BDGuestHereToSeeProfile

    Private Sub frmAddEditGuestContactToSeeOptions_Load(sender As Object, e As EventArgs) Handles Me.Load
        Try
            lblError.Text = ""
            cmdSave.Text = GlobalMessages.GetText(GlobalMessages.ButtonMessages.Save)
            cmdCancel.Text = GlobalMessages.GetText(GlobalMessages.ButtonMessages.Cancel)
            cobFilterType.Items.Clear()
            ' Enum names that share a value parse to the same item, so the Contains check adds
            ' each value once; Save casts the selected item straight back to the enum.
            For Each name As String In [Enum].GetNames(GetType(VisitorContactToSeeOptions)).Distinct
                If Not cobFilterType.Items.Contains([Enum].Parse(GetType(VisitorContactToSeeOptions), name)) Then
                    cobFilterType.Items.Add([Enum].Parse(GetType(VisitorContactToSeeOptions), name))
                End If
            Next
            cobDisplayType.Items.Clear()
            ' GetValues can repeat a value that has several names, and Contains skips the repeat,
            ' as in the filter list above.
            For Each value As Object In [Enum].GetValues(GetType(VisitorContactToSeeDisplayOptions))
                If Not cobDisplayType.Items.Contains(value) Then cobDisplayType.Items.Add(value)
            Next
            If HereToSeeProfile Is Nothing Then HereToSeeProfile = New BDGuestHereToSeeProfile() With {.OrganizationSys = Main.g_OrganizationSys, .CurrentValue = True}
            txtProfileName.Text = HereToSeeProfile.ProfileName
            cobFilterType.SelectedItem = HereToSeeProfile.FilterTypeOption
            ' DisplayTypeOption is stored as an Integer, so it is boxed back into the enum to
            ' match the combo items; Save reverses this with Convert.ToInt32.
            cobDisplayType.SelectedItem = [Enum].ToObject(GetType(VisitorContactToSeeDisplayOptions), HereToSeeProfile.DisplayTypeOption)
            chkShowAll.Checked = HereToSeeProfile.ShowAll
            chkDefaultProfile.Checked = HereToSeeProfile.DefaultProfile
        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub

    Private Sub cmdSave_Click(sender As Object, e As EventArgs) Handles cmdSave.Click
        ' A failed check only shows lblError and returns, keeping the dialog open; a name made
        ' only of spaces counts as empty.
        If txtProfileName.Text.Trim = "" Then
            lblError.Text = "Profile name is required"
            Return
        End If
        If cobFilterType.SelectedIndex < 0 OrElse cobDisplayType.SelectedIndex < 0 Then
            lblError.Text = "Filter and display options are required"
            Return
        End If
        ' The trimmed name is stored, and the two type names are taken from the combo text, so
        ' they hold the displayed enum names.
        HereToSeeProfile.ProfileName = txtProfileName.Text.Trim
        HereToSeeProfile.FilterTypeOption = CType(cobFilterType.SelectedItem, VisitorContactToSeeOptions)
        HereToSeeProfile.FilterTypeName = cobFilterType.Text
        HereToSeeProfile.DisplayTypeOption = Convert.ToInt32(cobDisplayType.SelectedItem)
        HereToSeeProfile.DisplayTypeName = cobDisplayType.Text
        HereToSeeProfile.ShowAll = chkShowAll.Checked
        HereToSeeProfile.DefaultProfile = chkDefaultProfile.Checked
        Me.DialogResult = DialogResult.OK
        Me.Close()
    End Sub

    Private Sub txtProfileName_MouseClick(sender As Object, e As MouseEventArgs) Handles txtProfileName.MouseClick
        Try
            ' A keyboard opens only when none is already open, capped at the name field's
            ' MaxLength.
            If KeyboardForm Is Nothing Then
                KeyboardForm = New frmKeyBoard
                KeyboardForm.ShowKeyboard(sender, txtProfileName.MaxLength, False, False, HelperLibrary.Keyboard.KeyboardControl.KeyboardTypes.Normal, GlobalMessages.Backgrounds.None)
            End If
        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub

End Class
