' Lets the user enter and save a translation of one question's text and options caption for a
' locale picked from a list. On load, filling the locale list fires the selection handler. That
' handler sets the shared g_ActiveLocalization, enables or disables the editors and loads any
' stored translation. Both save buttons go through SaveLocalization, which validates the input,
' calls InsertUpdateLocalization and then marks the locale in the registry. The
' saveCustomizationSettings flag is set when an editor is clicked and cleared after a save or a
' switch prompt. It decides whether changing locale first offers to save.
Imports Microsoft.Win32
Imports DAEIOBoard
Imports HelperLibrary

Public Class frmAddEditGuestQuestionLocalization

    ''' <summary>
    ''' Must be assigned by the caller before the form loads; if it is Nothing, Load skips the
    ''' question-specific setup.
    ''' </summary>
    Public CurrentQuestion As DAEIOBoard.BasicData.BDQuestion
    ''' <summary>
    ''' True when the question has an options caption; it gates whether the caption translation box
    ''' can be enabled.
    ''' </summary>
    Dim blnCanUseOptionsCaption As Boolean
    ''' <summary>
    ''' Edit flag, set merely by clicking a translation box rather than by typing, and checked
    ''' before switching locale.
    ''' </summary>
    Dim saveCustomizationSettings As Boolean

    Private Sub frmAddEditGuestQuestionLocalization_Activated(sender As Object, e As EventArgs) Handles Me.Activated

    End Sub

    Private Sub frmAddEditGuestQuestionLocalization_Load(sender As Object, e As EventArgs) Handles Me.Load
        Try
            lblError.Text = ""
            ' Set before LoadLocalizations because selecting a locale there reads this flag to
            ' decide whether to enable the caption box.
            If Not CurrentQuestion Is Nothing Then blnCanUseOptionsCaption = (Not CurrentQuestion.OptionsCaption Is Nothing)
            LoadLocalizations()
            globalClass.ResizeFormControls(Me, 16)
            ' Runs after LoadLocalizations, so it overrides whatever the selection handler
            ' enabled; the buttons stay off until the selection changes again.
            btnSave.Enabled = False
            btnSaveAndContinue.Enabled = False

            If Not CurrentQuestion Is Nothing Then
                PrepareForm()
            End If

        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub

    Private Sub PrepareForm()
        Try
            txtQuestionText.Text = Me.CurrentQuestion.QuestionText
            blnCanUseOptionsCaption = (Not Me.CurrentQuestion.OptionsCaption Is Nothing)

            If blnCanUseOptionsCaption Then
                txtOptionCaption.Text = Me.CurrentQuestion.OptionsCaption
                txtOptionCaption.Enabled = True
            Else
                txtOptionCaption.Enabled = False
                ' Runs after the selection handler, so a question without a caption ends with its
                ' caption translation box disabled.
                txtLocalizedCaption.Enabled = False
            End If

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

                If SaveLocalization() Then
                    ' Setting DialogResult on a modal form closes it, so the form closes only
                    ' after a successful save.
                    DialogResult = System.Windows.Forms.DialogResult.OK
                End If
            Finally
                Cursor.Current = Cursors.Default
            End Try


        Catch ex As Exception
            AdvMessageBox.Show(New Exception("Failed to save question data", ex), "Error", AdvMessageBoxIcon.ErrorMessage)
        End Try
    End Sub

    Private Function SaveLocalization() As Boolean
        If Not g_ActiveLocalization Is Nothing Then
            If txtLocalizedQuestion.Enabled AndAlso txtLocalizedQuestion.Text.Trim() = "" Then
                setLabelError("A question translation is required")
                Cursor.Current = Cursors.Default
                Return False
            End If

            ' A caption translation is demanded only when the question actually has an option
            ' caption.
            If txtLocalizedCaption.Enabled AndAlso txtLocalizedCaption.Text.Trim() = "" AndAlso txtOptionCaption.Text <> "" Then
                setLabelError("An option caption translation is required")
                Cursor.Current = Cursors.Default
                Return False
            End If

            If Not InsertUpdateLocalization() Then
                setLabelError("An error occured while submitting localization")
                Cursor.Current = Cursors.Default
                Return False
            End If

            ' Writes a per-locale marker under the current user's registry hive, keyed by the
            ' locale identifier, each time a save succeeds.
            Registry.SetValue("HKEY_CURRENT_USER\Software\Sytaria\EIOBoardKiosk\Localization\" + g_ActiveLocalization.localeIdentifier(), "HasAtLeastOneSetting", "True")
            ' Cleared so a following locale switch does not prompt to save again.
            saveCustomizationSettings = False
            Return True
        End If

        ' Reached when no locale is active, either none is selected or the LocaleSys 1 entry is
        ' chosen; nothing is saved.
        Return False
    End Function

    Private Function InsertUpdateLocalization() As Boolean
        Try
            ' Both texts are trimmed; with no caption the caption argument is whatever the
            ' disabled box holds, usually an empty string.
            Dim result As DataSet = daBoard.InsertUpdateQuestionLocalization(Me.CurrentQuestion.QuestionSys, txtLocalizedQuestion.Text.Trim(), txtLocalizedCaption.Text.Trim(), Me.CurrentQuestion.CustomColumn.OrganizationSys, g_ActiveLocalization.LocaleSys)
            If Not result Is Nothing AndAlso result.Tables.Count > 0 Then
                ' Success is read from the Success column of the first row of the first returned
                ' table.
                Return CBool(result.Tables(0).Rows(0).Item("Success"))
            Else
                Return False
            End If
        Catch ex As Exception
            ' After a logged exception the function ends without Return, so it yields the Boolean
            ' default False and the caller shows its generic error.
            Log.WriteLine(ex)
        End Try
    End Function

    Private Sub cmdCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        Try
            DialogResult = System.Windows.Forms.DialogResult.Cancel

        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub


    Private Sub txtLocalizedQuestion_MouseClick(sender As Object, e As MouseEventArgs) Handles txtLocalizedQuestion.MouseClick
        Try
            saveCustomizationSettings = True
            ' A keyboard is opened only when none is already shown, and it is attached to the
            ' clicked text box.
            If KeyboardForm Is Nothing Then
                KeyboardForm = New frmKeyBoard
                KeyboardForm.ShowKeyboard(CType(sender, TextBox), txtLocalizedQuestion.MaxLength, False, False, HelperLibrary.Keyboard.KeyboardControl.KeyboardTypes.Full, GlobalMessages.Backgrounds.None)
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
                KeyboardForm.ShowKeyboard(CType(sender, TextBox), txtLocalizedCaption.MaxLength, False, False, HelperLibrary.Keyboard.KeyboardControl.KeyboardTypes.Full, GlobalMessages.Backgrounds.None)
            End If
        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub


    Private Sub LoadLocalizations()
        Try
            For Each locale As BasicData.BDLocale In colAvailableLocales
                cmbLocaleList.Items.Add(locale)
            Next

            If Not g_ActiveLocalization Is Nothing Then
                cmbLocaleList.SelectedItem = g_ActiveLocalization
            Else
                ' With no active locale, the selection is attempted with a new locale object built
                ' from the value 1.
                Dim passiveGuestLocale As New BasicData.BDLocale(1)
                cmbLocaleList.SelectedItem = passiveGuestLocale
            End If
        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub

    Private Sub cboLocaleList_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles cmbLocaleList.SelectedIndexChanged

        ' At this point SelectedItem already holds the new locale, but g_ActiveLocalization and
        ' the text boxes still hold the previous one. So a confirmed save writes the old locale's
        ' translation.
        If Me.saveCustomizationSettings Then
            If (AdvConfirmBox.ShowDialog("You have made changes to the Localization. Do you wish to save before switching localizations?", "Save", AdvMessageBoxIcon.Question) = System.Windows.Forms.DialogResult.OK) Then
                cmdSaveAndContinue_Click(sender, e)
            End If

            ' Cleared whether or not the user saved, so declined edits are lost when the new
            ' locale's text loads.
            Me.saveCustomizationSettings = False
        End If

        Try
            g_ActiveLocalization = CType(cmbLocaleList.SelectedItem, DAEIOBoard.BasicData.BDLocale)

            ' The entry with LocaleSys 1 is treated as having no translation target. Clearing the
            ' global makes SaveLocalization return False for it.
            If g_ActiveLocalization.LocaleSys = 1 Then
                g_ActiveLocalization = Nothing
                txtLocalizedQuestion.Enabled = False
                txtLocalizedCaption.Enabled = False
                btnSave.Enabled = False
                btnSaveAndContinue.Enabled = False
            Else
                txtLocalizedQuestion.Enabled = True
                btnSave.Enabled = True
                btnSaveAndContinue.Enabled = True

                If blnCanUseOptionsCaption Then
                    txtLocalizedCaption.Enabled = True
                End If

                ' Only a question with a positive QuestionSys looks up a stored translation.
                ' Otherwise the boxes keep their current text.
                If CurrentQuestion.QuestionSys > 0 Then
                    Dim qData As DataSet = daBoard.GetQuestionLocalization(CurrentQuestion.QuestionSys, CurrentQuestion.CustomColumn.OrganizationSys, g_ActiveLocalization.LocaleSys)

                    If Not qData Is Nothing AndAlso qData.Tables.Count > 0 AndAlso qData.Tables(0).Rows.Count > 0 Then
                        txtLocalizedQuestion.Text = CStr(qData.Tables(0).Rows(0).Item("LocalizedQuestionText"))

                        If blnCanUseOptionsCaption Then
                            ' The caption column is read only when the question has a caption; the
                            ' question text is always read when a row exists.
                            txtLocalizedCaption.Text = CStr(qData.Tables(0).Rows(0).Item("LocalizedOptionsCaption"))
                        End If
                    Else
                        ' No stored row means no translation yet for this locale, so both boxes
                        ' are emptied.
                        txtLocalizedQuestion.Text = ""
                        txtLocalizedCaption.Text = ""
                    End If
                End If

            End If
        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub

    Private Sub frmAddEditGuestQuestionLocalization_FormClosed(sender As Object, e As FormClosedEventArgs) Handles MyBase.FormClosed
        ' Resets the shared active locale so the selection made here does not outlast the form.
        g_ActiveLocalization = Nothing
    End Sub

    Private Sub cmdSaveAndContinue_Click(sender As Object, e As EventArgs) Handles btnSaveAndContinue.Click
        Try
            Cursor.Current = Cursors.WaitCursor
            Try
                ' Shown first in red; a validation or submit failure replaces it with its own red
                ' message, and success replaces it with green.
                setLabelError("Updating Localization...")

                If SaveLocalization() Then
                    setLabelError("Localization successfully updated!", Color.Green)
                End If
            Finally
                Cursor.Current = Cursors.Default
            End Try
        Catch ex As Exception
            AdvMessageBox.Show(New Exception("Failed to save question data", ex), "Error", AdvMessageBoxIcon.ErrorMessage)
        End Try
    End Sub

    Private Sub setLabelError(text As String)
        ' Error messages default to red; the two-argument overload is used for other colours.
        setLabelError(text, Color.Red)
    End Sub

    Private Sub setLabelError(text As String, color As Color)
        Me.lblError.ForeColor = color
        Me.lblError.Text = text
    End Sub

End Class
