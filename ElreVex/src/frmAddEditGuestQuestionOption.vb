' A modal dialog creates or edits one option of a custom column. The caller must set
' CurrentCustomColumnOption before showing the form, because Load and the locale handler read it.
' Load fills the locale dropdown and then picks edit or new mode from the option's
' CustomColumnOptionSys. Choosing a locale sets the global g_ActiveLocalization, which Save reads
' to send a locale key and localized name with the insert/update; closing the form clears that
' global.
Imports DAEIOBoard.BasicData
Imports ElreVex.GlobalMessages

Public Class frmAddEditGuestQuestionOption
    ''' <summary>
    ''' Shared with the caller: it is read for the initial values and updated with the saved name,
    ''' description and key.
    ''' </summary>
    Private _CurrentCustomColumnOption As BDCustomColumnOptions

    Public Property CurrentCustomColumnOption() As BDCustomColumnOptions
        Get
            Return _CurrentCustomColumnOption
        End Get
        Set(ByVal value As BDCustomColumnOptions)
            _CurrentCustomColumnOption = value
        End Set
    End Property

    Private Sub frmAddEditGuestQuestionOption_Activated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Activated
        Try
            'Translate text
            cmdCancel.Text = GetText(ButtonMessages.Cancel)
            cmdSave.Text = GetText(ButtonMessages.Save)
        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub

    Private Sub frmAddEditGuestQuestionOption_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            lblError.Text = ""

            'Initialize the localization dropdown
            LoadLocalizations()

            'make all transparent in this form
            globalClass.SetControlsTransparent(Me)
            'make things bigger
            globalClass.ResizeFormControls(Me, 16.0F)

            ' A key above zero means a stored option to edit; zero or less means a new one.
            If CurrentCustomColumnOption.CustomColumnOptionSys > 0 Then
                EditMode()
            Else
                NewMode()
            End If
        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub

    Private Sub NewMode()
        txtOptionName.Clear()
        txtDescription.Clear()
    End Sub

    Private Sub EditMode()
        Try
            ' A null or whitespace-only value shows as an empty box.
            txtOptionName.Text = IIf(Not String.IsNullOrWhiteSpace(CurrentCustomColumnOption.OptionName), CurrentCustomColumnOption.OptionName, "")
            txtDescription.Text = IIf(Not String.IsNullOrWhiteSpace(CurrentCustomColumnOption.Description), CurrentCustomColumnOption.Description, "")
        Catch ex As Exception
            AdvMessageBox.Show(ex)
        End Try
    End Sub

    Private Sub cmdSave_Click(sender As Object, e As EventArgs) Handles cmdSave.Click
        Try
            'make this look busy
            Cursor.Current = Cursors.WaitCursor

            Try
                'make sure they entered a value
                If txtOptionName.Text.Trim() = "" Then
                    ' A name of only spaces is rejected here, but the value saved below is the
                    ' untrimmed text.
                    lblError.Text = "Option Name is required"
                    Cursor.Current = Cursors.Default
                    Exit Sub
                End If

                CurrentCustomColumnOption.OptionName = txtOptionName.Text
                CurrentCustomColumnOption.Description = txtDescription.Text

                ' SAVE THE NEW COLUMN OPTION
                Dim LSys As Integer? = 1
                Dim LName As String = Nothing
                ' The locale handler sets this to Nothing when locale 1 is chosen, so LSys stays 1
                ' and LName stays Nothing in that case. Example: with a locale whose LocaleSys is
                ' 3, LSys is 3 and LName is the localized-name box text.
                If Main.g_ActiveLocalization IsNot Nothing Then
                    LName = txtLocalizedName.Text
                    LSys = Main.g_ActiveLocalization.LocaleSys
                End If
                ' One call both inserts and updates, with the option key passed as
                ' CustomColumnOptionSys. The first returned row, if any, carries the key the data
                ' layer assigned.
                Dim retOption = DataSetEx.ToList(Of BDCustomColumnOptions)(Main.daBoard.InsertUpdateCustomColumnOptions(CurrentCustomColumnOption.OptionName, CurrentCustomColumnOption.CustomColumnSys, CurrentCustomColumnOption.OrganizationSys, CurrentCustomColumnOption.CurrentValue, CurrentCustomColumnOption.CustomColumnOptionSys, CurrentCustomColumnOption.Description, CurrentCustomColumnOption.DisplayOrder, LSys, LName)).FirstOrDefault
                If retOption IsNot Nothing Then
                    ' After an insert, this copies the new key back, so the caller's object now
                    ' counts as stored.
                    CurrentCustomColumnOption.CustomColumnOptionSys = retOption.CustomColumnOptionSys
                End If
                ' Setting DialogResult closes a dialog shown with ShowDialog and reports success
                ' to the caller.
                DialogResult = System.Windows.Forms.DialogResult.OK
            Finally
                'turn cursor back to normal
                Cursor.Current = Cursors.Default
            End Try
        Catch ex As Exception
            AdvMessageBox.Show(ex)
        End Try
    End Sub

    Private Sub cmdCancel_Click(sender As Object, e As EventArgs) Handles cmdCancel.Click
        Try
            DialogResult = System.Windows.Forms.DialogResult.Cancel
        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub

    Private Sub txtShowKeyboard_MouseClick(sender As Object, e As MouseEventArgs) Handles txtOptionName.MouseClick, txtLocalizedName.MouseClick, txtDescription.MouseClick
        Try
            Dim txt As TextBox = sender
            If txt Is Nothing Then Exit Sub

            ' A keyboard opens only when no KeyboardForm exists, so clicks while one is open do
            ' nothing.
            If KeyboardForm Is Nothing Then
                KeyboardForm = New frmKeyBoard
                KeyboardForm.ShowKeyboard(sender, txt.MaxLength)
            End If
        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub

#Region "Language Stuff"
    Private Sub LoadLocalizations()
        Try
            ' Setting SelectedItem below raises SelectedIndexChanged, which reads
            ' CurrentCustomColumnOption during Load.
            For Each l As BDLocale In colAvailableLocales
                cmbLocaleList.Items.Add(l)
            Next
            If g_ActiveLocalization IsNot Nothing Then
                cmbLocaleList.SelectedItem = g_ActiveLocalization
            Else
                Dim l As New BDLocale(1)
                cmbLocaleList.SelectedItem = l
            End If
        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub

    Private Sub cboLocaleList_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbLocaleList.SelectedIndexChanged
        Try
            ' The selected locale becomes the global active localization that Save reads.
            g_ActiveLocalization = cmbLocaleList.SelectedItem

            ' LocaleSys 1 counts as the base language: the global is cleared and no localized name
            ' can be entered.
            If g_ActiveLocalization.LocaleSys = 1 Then
                g_ActiveLocalization = Nothing
                txtLocalizedName.Enabled = False
            Else
                txtLocalizedName.Enabled = True
                ' Only a stored option can have a localized name to load, so new options leave the
                ' box as typed.
                If Me.CurrentCustomColumnOption.CustomColumnOptionSys > 0 Then
                    txtLocalizedName.Clear()
                    Dim ds = Main.daBoard.GetCustomColumnOptionLocalization(Me.CurrentCustomColumnOption.CustomColumnOptionSys, Me.CurrentCustomColumnOption.OrganizationSys, g_ActiveLocalization.LocaleSys)
                    If ds IsNot Nothing AndAlso ds.Tables.Count > 0 AndAlso ds.Tables(0).Rows.Count > 0 Then
                        ' If the first table has no rows, the box stays empty.
                        txtLocalizedName.Text = ds.Tables(0).Rows(0)("LocalizedOptionName")
                    End If
                End If
            End If
        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub


    Private Sub frmAddEditGuestQuestionOption_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        ' Clears the global locale so it does not stay set after this dialog closes.
        g_ActiveLocalization = Nothing
    End Sub


#End Region
End Class
