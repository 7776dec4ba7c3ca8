' A dialog that creates or edits one custom column option held in CurrentCustomColumnOption. The
' caller must set that property before showing the form. Load fills the locale list, and picking a
' locale sets the shared g_ActiveLocalization; for an option that already exists, it also fetches
' that locale's stored name. Save checks the name, writes the option and its localized name
' through daBoard, copies back the returned key, and closes with OK. FormClosed clears
' g_ActiveLocalization.
Imports DAEIOBoard.BasicData
Imports HelperLibrary
Imports HelperLibrary.Keyboard

Public Class frmAddEditGuestQuestionOption
    ' Careful when referncing this form in that it does have a closing call

    Public Property CurrentCustomColumnOption As BDCustomColumnOptions

    Private Sub frmAddEditGuestQuestionOption_Activated(sender As Object, e As EventArgs) Handles Me.Activated
        Try
            cmdCancel.Text = GlobalMessages.GetText(GlobalMessages.ButtonMessages.Cancel)
            cmdSave.Text = GlobalMessages.GetText(GlobalMessages.ButtonMessages.Save)
        Catch Ex As Exception
            Main.Log.WriteLine(Ex)
        End Try
    End Sub

    Private Sub frmAddEditGuestQuestionOption_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            lblError.Text = ""
            LoadLocalizations()
            Main.globalClass.ResizeFormControls(Me, 16.0F)
            ' A key above zero means the option already exists. If CurrentCustomColumnOption is
            ' Nothing, this line throws and the error is only logged.
            If CurrentCustomColumnOption.CustomColumnOptionSys > 0 Then
                'Edit mode
                EditMode()
            Else
                'New Mode
                NewMode()
            End If

        Catch ex As Exception
            Main.Log.WriteLine(ex)
        End Try
    End Sub

    Private Sub NewMode()
        txtOptionName.Clear()
        txtDescription.Clear()
    End Sub

    Private Sub EditMode()
        Try
            ' IIf returns Object. Null or whitespace-only values turn into an empty box instead of
            ' raising an error.
            txtOptionName.Text = IIf(Not String.IsNullOrWhiteSpace(CurrentCustomColumnOption.OptionName), CurrentCustomColumnOption.OptionName, "")
            txtDescription.Text = IIf(Not String.IsNullOrWhiteSpace(CurrentCustomColumnOption.Description), CurrentCustomColumnOption.Description, "")
        Catch ex As Exception
            AdvMessageBox.Show(ex)
        End Try
    End Sub

    Private Sub cmdSave_Click(sender As Object, e As EventArgs) Handles cmdSave.Click
        Try
            Cursor.Current = Cursors.WaitCursor
            Try
                ' A name of only spaces is rejected. The user stays in the dialog with the message
                ' shown.
                If txtOptionName.Text.Trim = "" Then
                    lblError.Text = "Option Name is required"
                    Cursor.Current = Cursors.Default
                    Exit Sub
                End If

                ' The caller's object takes the edited text before the database call. If the call
                ' fails, the object still holds the new text.
                CurrentCustomColumnOption.OptionName = txtOptionName.Text
                CurrentCustomColumnOption.Description = txtDescription.Text
                ' Locale 1 is the default. When no other locale is active, the save sends 1 with a
                ' null localized name.
                Dim LocaleSys As Integer? = 1
                Dim LocalizedOptionName As String = vbNullString
                If g_ActiveLocalization IsNot Nothing Then
                    LocalizedOptionName = txtLocalizedName.Text
                    LocaleSys = g_ActiveLocalization.LocaleSys
                End If
                Dim insCol = daBoard.InsertUpdateCustomColumnOptions(CurrentCustomColumnOption.OptionName, CurrentCustomColumnOption.CustomColumnSys, CurrentCustomColumnOption.OrganizationSys, CurrentCustomColumnOption.CurrentValue, CurrentCustomColumnOption.CustomColumnOptionSys, CurrentCustomColumnOption.Description, CurrentCustomColumnOption.DisplayOrder, LocaleSys, LocalizedOptionName)
                ' Only the first returned row is read. For a new option, its key is copied back so
                ' the caller can see the inserted key.
                Dim result = insCol.ToList(Of BDCustomColumnOptions)().FirstOrDefault
                If result IsNot Nothing Then
                    CurrentCustomColumnOption.CustomColumnOptionSys = result.CustomColumnOptionSys
                End If

                ' Setting DialogResult closes a modal dialog and reports success to the caller.
                DialogResult = DialogResult.OK
            Finally
                Cursor.Current = Cursors.Default
            End Try
        Catch ex As Exception
            AdvMessageBox.Show(ex)
        End Try
    End Sub

    Private Sub cmdCancel_Click(sender As Object, e As EventArgs) Handles cmdCancel.Click
        Try
            DialogResult = DialogResult.Cancel
        Catch ex As Exception
            Main.Log.WriteLine(ex)
        End Try
    End Sub

    Private Sub txtShowKeyboard_MouseClick(sender As Object, e As MouseEventArgs) Handles txtDescription.MouseClick, txtOptionName.MouseClick, txtLocalizedName.MouseClick
        Try
            Dim txt As TextBox = CType(sender, TextBox)
            ' The shared KeyboardForm allows only one on-screen keyboard at a time. A second click
            ' does nothing while one is open.
            If txt IsNot Nothing AndAlso KeyboardForm Is Nothing Then
                KeyboardForm = New frmKeyBoard
                KeyboardForm.ShowKeyboard(CType(sender, TextBox), txt.MaxLength, False, False, KeyboardControl.KeyboardTypes.Normal, GlobalMessages.Backgrounds.None)
            End If
        Catch ex As Exception
            Main.Log.WriteLine(ex)
        End Try
    End Sub

    Private Sub LoadLocalizations()
        Try
            ' Items are added on every Load, after whatever the designer already placed in the
            ' list.
            For Each objLocales As BDLocale In colAvailableLocales
                cmbLocaleList.Items.Add(objLocales)
            Next
            If g_ActiveLocalization IsNot Nothing Then
                cmbLocaleList.SelectedItem = g_ActiveLocalization
            Else
                ' Selecting a new BDLocale(1) only matches an item if BDLocale equality allows it.
                ' Otherwise nothing is selected.
                Dim objLocales As New BDLocale(1)
                cmbLocaleList.SelectedItem = objLocales
            End If

        Catch ex As Exception
            Main.Log.WriteLine(ex)
        End Try
    End Sub

    Private Sub cboLocaleList_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbLocaleList.SelectedIndexChanged
        Try
            g_ActiveLocalization = CType(cmbLocaleList.SelectedItem, BDLocale)
            ' Choosing locale 1 clears the global and disables the localized box. A later save
            ' then sends locale 1 with no localized name.
            If g_ActiveLocalization.LocaleSys = 1 Then
                ' reset global localerow to nothing to default code to US-EN
                g_ActiveLocalization = Nothing
                txtLocalizedName.Enabled = False
            Else
                txtLocalizedName.Enabled = True
                ' A new option has no stored translation to fetch, so its localized text is left
                ' as typed.
                If CurrentCustomColumnOption.CustomColumnOptionSys > 0 Then
                    txtLocalizedName.Text = ""
                    Dim dsQuestion = daBoard.GetCustomColumnOptionLocalization(CurrentCustomColumnOption.CustomColumnOptionSys, CurrentCustomColumnOption.OrganizationSys, g_ActiveLocalization.LocaleSys)
                    ' The name is loaded only when a first row exists with a non-null
                    ' LocalizedOptionName. Otherwise the box stays empty.
                    If dsQuestion IsNot Nothing AndAlso dsQuestion.Tables.Count > 0 AndAlso dsQuestion.Tables(0).Rows.Count > 0 AndAlso Not IsDBNull(dsQuestion.Tables(0).Rows(0)("LocalizedOptionName")) Then
                        txtLocalizedName.Text = CStr(dsQuestion.Tables(0).Rows(0)("LocalizedOptionName"))
                    End If
                End If
            End If
        Catch ex As Exception
            Main.Log.WriteLine(ex)
        End Try
    End Sub

    Private Sub frmAddEditGuestQuestionOption_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        ' Clearing the global stops the locale chosen here from carrying over to other code after
        ' the dialog closes.
        g_ActiveLocalization = Nothing
    End Sub
End Class
