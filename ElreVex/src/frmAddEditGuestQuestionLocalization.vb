' Dialog for entering the translation of a guest question, and of its options caption, one locale
' at a time. On load it fills the locale combo and shows the source texts read-only. Picking a
' locale enables the translation boxes and fetches any stored translation through daBoard. Both
' save buttons go through SaveLocalization, which validates, writes through daBoard and flags the
' locale in the registry. The chosen locale lives in the shared g_ActiveLocalization: the combo
' handler sets it, the save path reads it, and closing the form clears it.
Imports DAEIOBoard.BasicData
Imports HelperLibrary
Imports HelperLibrary.Keyboard
Imports Microsoft.Win32

Public Class frmAddEditGuestQuestionLocalization

    ''' <summary>
    ''' Must be set before the form loads; if it is Nothing, PrepareForm is skipped and the locale
    ''' handler's read of QuestionSys throws and is logged.
    ''' </summary>
    Public CurrentQuestion As BDQuestion

    ''' <summary>
    ''' True only when the question has a non-Nothing OptionsCaption; it controls whether the
    ''' caption translation box is ever enabled or filled.
    ''' </summary>
    Private blnCanUseOptionsCaption As Boolean
    ''' <summary>
    ''' Dirty flag set when a translation box is clicked and cleared after a successful save or
    ''' after the switch-locale prompt.
    ''' </summary>
    Private saveCustomizationSettings As Boolean

    Private Sub frmAddEditGuestQuestionLocalization_Activated(sender As Object, e As EventArgs) Handles Me.Activated

    End Sub

    Private Sub frmAddEditGuestQuestionLocalization_Load(sender As Object, e As EventArgs) Handles Me.Load
        Try
            lblError.Text = ""
            ' Computed before LoadLocalizations because setting the combo's SelectedItem there
            ' raises SelectedIndexChanged, which already reads this flag.
            If CurrentQuestion IsNot Nothing Then blnCanUseOptionsCaption = (CurrentQuestion.OptionsCaption IsNot Nothing)
            LoadLocalizations()
            globalClass.SetControlsTransparent(Me)
            globalClass.ResizeFormControls(Me, 16.0F)
            ' Runs after LoadLocalizations, so both save buttons start disabled even if the
            ' selection handler enabled them; they turn on again at the next locale change.
            btnSave.Enabled = False
            btnSaveAndContinue.Enabled = False
            If CurrentQuestion IsNot Nothing Then
                PrepareForm()
            End If
        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub

    Private Sub PrepareForm()
        Try
            txtQuestionText.Text = CurrentQuestion.QuestionText
            blnCanUseOptionsCaption = (CurrentQuestion.OptionsCaption IsNot Nothing)
            If blnCanUseOptionsCaption Then
                txtOptionCaption.Text = CurrentQuestion.OptionsCaption
                txtOptionCaption.Enabled = True

            Else
                txtOptionCaption.Enabled = False
                ' With the caption box disabled, SaveLocalization skips the caption check
                ' entirely.
                txtLocalizedCaption.Enabled = False
            End If

            ' The source texts are shown for reference only; just the localized boxes are
            ' editable.
            txtQuestionText.ReadOnly = True
            txtOptionCaption.ReadOnly = True
        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub

    Private Sub cmdSave_Click(sender As Object, e As EventArgs) Handles btnSave.Click
        Try
            Cursor.Current = Cursors.WaitCursor
            Try
                ' Setting DialogResult closes the modal form only on success; on failure the form
                ' stays open with the message in lblError.
                If SaveLocalization() Then
                    DialogResult = DialogResult.OK
                End If

            Finally
                Cursor.Current = Cursors.Default
            End Try

        Catch ex As Exception
            AdvMessageBox.Show(New Exception("Failed to save question data", ex), "Error", AdvMessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Returns True only after a successful database write; validation failures and a failed write
    ''' show red text and return False.
    ''' </summary>
    Private Function SaveLocalization() As Boolean
        If g_ActiveLocalization IsNot Nothing Then
            If txtLocalizedQuestion.Enabled AndAlso txtLocalizedQuestion.Text.Trim() = "" Then
                setLabelError("A question translation is required")

                Cursor.Current = Cursors.Default
                Return False
            ElseIf txtLocalizedCaption.Enabled AndAlso txtLocalizedCaption.Text.Trim() = "" AndAlso txtOptionCaption.Text <> "" Then 'only set the error on the caption if the original caption isn't empty.
                setLabelError("An option caption translation is required")

                Cursor.Current = Cursors.Default
                Return False
            Else

                If Not InsertUpdateLocalization() Then
                    setLabelError("An error occured while submitting localization")

                    Cursor.Current = Cursors.Default
                    Return False
                Else
                    ' Flags this locale in the registry as having at least one saved setting,
                    ' keyed by its locale identifier.
                    Registry.SetValue("HKEY_CURRENT_USER\Software\Sytaria\EIOBoardKiosk\Localization\" + g_ActiveLocalization.localeIdentifier(), "HasAtLeastOneSetting", "True")
                    saveCustomizationSettings = False
                    Return True
                End If
            End If
        End If
        ' Reached when there is no active locale, such as after choosing LocaleSys 1, and no
        ' message is shown.
        Return False
    End Function

    Private Function InsertUpdateLocalization() As Boolean
        Try

            ' Both texts are trimmed, and the caption is sent even when empty or disabled.
            Dim ds As DataSet = daBoard.InsertUpdateQuestionLocalization(CurrentQuestion.QuestionSys, Me.txtLocalizedQuestion.Text.Trim, Me.txtLocalizedCaption.Text.Trim, CurrentQuestion.CustomColumn.OrganizationSys, g_ActiveLocalization.LocaleSys)

            If ds IsNot Nothing AndAlso ds.Tables.Count > 0 Then
                ' Reads the Success column of the first row; an empty table makes Rows(0) throw,
                ' and the catch falls through to the function's default of False.
                Return CType(ds.Tables(0).Rows(0).Item("Success"), Boolean)
            Else
                Return False
            End If

        Catch ex As Exception
            Log.WriteLine(ex)
        End Try

    End Function

    Private Sub cmdCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        Try
            DialogResult = DialogResult.Cancel
        Catch ex As Exception
            Log.WriteLine(ex)
        End Try

    End Sub

    Private Sub txtLocalizedQuestion_MouseClick(sender As Object, e As MouseEventArgs) Handles txtLocalizedQuestion.MouseClick
        Try
            ' The flag is raised on a click into the box, not on an actual text change.
            saveCustomizationSettings = True
            ' A keyboard is opened only when the shared KeyboardForm is Nothing, so a second click
            ' while one is open does nothing here.
            If KeyboardForm Is Nothing Then
                KeyboardForm = New frmKeyBoard
                KeyboardForm.ShowKeyboard(sender, txtLocalizedQuestion.MaxLength, False, False, KeyboardControl.KeyboardTypes.Standard, GlobalMessages.Backgrounds.None)
            End If
        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub

    Private Sub txtLocalizedCaption_MouseClick(sender As Object, e As MouseEventArgs) Handles txtLocalizedCaption.MouseClick
        Try
            saveCustomizationSettings = True
            If KeyboardForm Is Nothing Then
                KeyboardForm = New frmKeyBoard
                KeyboardForm.ShowKeyboard(sender, txtLocalizedCaption.MaxLength, False, False, KeyboardControl.KeyboardTypes.Standard, GlobalMessages.Backgrounds.None)
            End If
        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub

    Private Sub LoadLocalizations()
        Try
            For Each l As BDLocale In colAvailableLocales
                cmbLocaleList.Items.Add(l)
            Next
            If g_ActiveLocalization IsNot Nothing Then
                cmbLocaleList.SelectedItem = g_ActiveLocalization
            Else
                ' With no active locale, a new BDLocale(1) is selected; whether the combo finds a
                ' match depends on BDLocale's equality.
                Dim l As New BDLocale(1)
                cmbLocaleList.SelectedItem = l
            End If
        Catch ex As Exception
            Log.WriteLine(ex)

        End Try

    End Sub

    Private Sub cboLocaleList_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbLocaleList.SelectedIndexChanged
        If saveCustomizationSettings Then
            ' The save runs before g_ActiveLocalization is reassigned below, so it writes the
            ' translation for the locale being left.
            If AdvConfirmBox.ShowDialog("You have made changes to the Localization. Do you wish to save before switching localizations?", "Save", AdvMessageBoxIcon.Question) = DialogResult.OK Then
                cmdSaveAndContinue_Click(sender, e)
            End If
            saveCustomizationSettings = False
        End If
        Try
            g_ActiveLocalization = DirectCast(cmbLocaleList.SelectedItem, BDLocale)
            ' LocaleSys 1 disables translation editing and clears the global, so SaveLocalization
            ' returns False for it.
            If g_ActiveLocalization.LocaleSys = 1 Then
                g_ActiveLocalization = Nothing
                txtLocalizedQuestion.Enabled = False
                txtLocalizedCaption.Enabled = False
                btnSave.Enabled = False
                btnSaveAndContinue.Enabled = False
            Else
                'Activate
                txtLocalizedQuestion.Enabled = True
                btnSave.Enabled = True
                btnSaveAndContinue.Enabled = True
                If blnCanUseOptionsCaption Then
                    txtLocalizedCaption.Enabled = True
                End If

                'Get values
                If CurrentQuestion.QuestionSys > 0 Then
                    Dim ds As DataSet = daBoard.GetQuestionLocalization(CurrentQuestion.QuestionSys, CurrentQuestion.CustomColumn.OrganizationSys, g_ActiveLocalization.LocaleSys)
                    ' Cleared first so that a locale with no stored row shows empty boxes instead
                    ' of the previous locale's text.
                    txtLocalizedQuestion.Text = ""
                    txtLocalizedCaption.Text = ""
                    If ds IsNot Nothing AndAlso ds.Tables.Count > 0 AndAlso ds.Tables(0).Rows.Count > 0 Then
                        txtLocalizedQuestion.Text = Convert.ToString(ds.Tables(0).Rows(0).Item("LocalizedQuestionText"))
                        If blnCanUseOptionsCaption Then
                            txtLocalizedCaption.Text = Convert.ToString(ds.Tables(0).Rows(0).Item("LocalizedOptionsCaption"))
                        End If
                    End If
                End If
            End If
        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub

    Private Sub frmAddEditGuestQuestionLocalization_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        'Once the admin leaves the screen reset the value of g_ActiveLocalization to prevent glitches
        g_ActiveLocalization = Nothing
    End Sub

    Private Sub cmdSaveAndContinue_Click(sender As Object, e As EventArgs) Handles btnSaveAndContinue.Click
        Try
            Cursor.Current = Cursors.WaitCursor
            Try
                ' A temporary status message; it is replaced by green text on success or by the
                ' red error from SaveLocalization.
                setLabelError("Updating Localization...")

                If SaveLocalization() Then
                    setLabelError("Localization successfully updated!", Color.Green)
                End If
            Finally
                Cursor.Current = Cursors.Default
            End Try

        Catch ex As Exception
            AdvMessageBox.Show(New Exception("Failed to save question data", ex), "Error", AdvMessageBoxIcon.Error)
        End Try
    End Sub

    'Helper Methods
    Private Sub setLabelError(text As String)
        ' Defaults to red, the error colour.
        setLabelError(text, Color.Red)
    End Sub

    Private Sub setLabelError(text As String, color As Color)
        lblError.ForeColor = color
        lblError.Text = text
    End Sub
End Class
