''' <summary>
''' Runs a dialog where the user picks a font family, a combination of font styles and a font size,
''' either from three owner-painted lists or by typing into the text box that belongs to each list.
''' Each text box and its list keep each other in step: typing selects the matching list entry, and
''' clicking an entry writes its text back to the box. The style box and style list trigger each
''' other's change handlers, so two Boolean flags stop them from re-entering. The family and style
''' lists draw each entry as a live preview of that font. Save checks all three choices and returns
''' OK, while Cancel and Escape leave without it.
''' </summary>
Public Class FontPicker

    ''' <summary>
    ''' Reads from the list selection, not the text box, so text that matches no family exactly
    ''' gives an empty string. The setter only writes the box, whose change handler does the list
    ''' selection.
    ''' </summary>
    Public Property SelectedFontFamily As String
        Get
            If lstFontFamily.SelectedIndices.Count > 0 Then
                Return lstFontFamily.Items(lstFontFamily.SelectedIndices(0)).Text
            End If
            Return String.Empty
        End Get
        Set(ByVal value As String)
            txtFontFamily.Text = value
        End Set
    End Property

    Public Property SelectedFontStyle As String
        Get
            If lstFontStyle.SelectedIndices.Count = 0 Then
                Return String.Empty
            End If

            ' Combines the selected styles starting from Regular, which is zero. Selecting Bold
            ' and Italic gives "Bold, Italic", returned as "Bold; Italic" with its space kept.
            ' Selecting Regular with Bold gives just "Bold".
            Dim selectedFontstyles As FontStyle = FontStyle.Regular
            For Each lvi As ListViewItem In lstFontStyle.SelectedItems
                selectedFontstyles = selectedFontstyles Or CType([Enum].Parse(GetType(FontStyle), lvi.Text), FontStyle)
            Next

            Return selectedFontstyles.ToString().Replace(",", ";")
        End Get
        Set(ByVal value As String)
            txtFontStyle.Text = value
        End Set
    End Property

    Public Property SelectedFontSize As String
        Get
            Return txtFontSize.Text
        End Get
        Set(ByVal value As String)
            txtFontSize.Text = value
        End Set
    End Property

    Private Sub FontPicker_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Try
            lstFontFamily.MultiSelect = False
            lblError.Text = String.Empty
            ' The lists are filled after the property setters have already written the text boxes.
            ' At that point the box handlers found no list items to select, so each Load routine
            ' matches the box text again.
            globalClass.ResizeFormControls(Me, 16.0F)
            LoadFontFamily()
            LoadFontStyle()
            LoadFontSize()

            ' LoadFontStyle selects at most one prefix match, so text such as "Bold; Italic"
            ' selects nothing there. This call parses the whole text and selects every style it
            ' names.
            txtFontStyle_TextChanged(Me, EventArgs.Empty)
        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub

    Public Sub LoadFontFamily()
        Cursor.Current = Cursors.WaitCursor
        lstFontFamily.Clear()
        lstFontFamily.View = View.Details
        lstFontFamily.FullRowSelect = True
        lstFontFamily.HeaderStyle = ColumnHeaderStyle.None
        Dim ch As Object
        ch = New ColumnHeader()
        ch.Text = "Option Name"
        ch.TextAlign = HorizontalAlignment.Center
        ' ch is typed as Object, so these members bind late at run time. The column is just under
        ' the list width, which leaves no horizontal scroll bar.
        ch.Width = lstFontFamily.Width * 0.98
        lstFontFamily.Columns.Add(ch)
        Try
            Dim fontFamilies As New System.Drawing.Text.InstalledFontCollection()
            For Each family As FontFamily In fontFamilies.Families
                lstFontFamily.Items.Add(family.Name)
            Next
            ' select/focus the item that matches the text
            Dim itemMatching As ListViewItem = lstFontFamily.FindItemWithText(txtFontFamily.Text)
            ' EBO 44291 - ensure a font is highlighted
            If itemMatching IsNot Nothing AndAlso itemMatching.Text.ToLower = txtFontFamily.Text.ToLower Then
                itemMatching.Selected = True
                lstFontFamily.FocusedItem = itemMatching
                itemMatching.EnsureVisible()
            End If
        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
        Cursor.Current = Cursors.Default
    End Sub

    Public Sub LoadFontStyle()
        Cursor.Current = Cursors.WaitCursor
        lstFontStyle.Clear()
        lstFontStyle.View = View.Details
        lstFontStyle.FullRowSelect = True
        lstFontStyle.HeaderStyle = ColumnHeaderStyle.None
        Dim ch As Object
        ch = New ColumnHeader()
        ch.Text = "Option Name"
        ch.TextAlign = HorizontalAlignment.Center
        ch.Width = lstFontStyle.Width * 0.98
        lstFontStyle.Columns.Add(ch)
        Try
            ' Adds one item per FontStyle name (Regular, Bold, Italic, Underline, Strikeout). Each
            ' item text must parse back to a FontStyle, because the style getter and DrawItem
            ' handler depend on that.
            Dim fontStyles As FontStyle() = [Enum].GetValues(GetType(FontStyle))
            For Each style As FontStyle In fontStyles
                lstFontStyle.Items.Add(style.ToString())
            Next
            ' select/focus the item that matches the text
            Dim itemMatching As ListViewItem = lstFontStyle.FindItemWithText(txtFontStyle.Text)
            ' EBO 44291 - ensure a font style is highlighted
            If itemMatching IsNot Nothing Then
                itemMatching.Selected = True
                lstFontStyle.FocusedItem = itemMatching
            End If
        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
        Cursor.Current = Cursors.Default
    End Sub

    Public Sub LoadFontSize()
        Cursor.Current = Cursors.WaitCursor
        lstFontSize.Clear()
        lstFontSize.View = View.Details
        lstFontSize.FullRowSelect = True
        lstFontSize.HeaderStyle = ColumnHeaderStyle.None
        Dim ch As Object
        ch = New ColumnHeader()
        ch.Text = "Option Name"
        ch.TextAlign = HorizontalAlignment.Center
        ch.Width = lstFontSize.Width * 0.9
        lstFontSize.Columns.Add(ch)
        Try
            ' These are only suggestions. Save accepts any whole number from 8 to 72 typed into
            ' the box, whether or not it is in this list.
            Dim intFontSizes As Integer() = {8, 9, 10, 11, 12, 14, 16, 18, 22, 24, 26, 36, 48, 72}
            For Each intFontSize As Integer In intFontSizes
                lstFontSize.Items.Add(intFontSize.ToString())
            Next
            ' select/focus the item that matches the text
            Dim itemMatching As ListViewItem = lstFontSize.FindItemWithText(Me.SelectedFontSize)
            ' EBO 44291 - ensure a font size is highlighted
            If itemMatching IsNot Nothing Then
                itemMatching.Selected = True
                lstFontSize.FocusedItem = itemMatching
            End If
        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
        Cursor.Current = Cursors.Default
    End Sub

    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        Try
            Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub

    Private Sub cmdSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSave.Click
        Try
            Dim intFontSizeValue As Integer = 0
            Dim FontSizeinvalid = False

            ' The family must be selected in the list. Typed text only counts once it exactly
            ' matches an installed family name, ignoring case.
            If (lstFontFamily.SelectedIndices.Count = 0) Then
                AdvMessageBox.Show("FontFamily is required.", "Error", HelperLibrary.AdvMessageBoxIcon.Error)
                txtFontFamily.Focus()
                Return
            End If

            If (lstFontStyle.SelectedIndices.Count = 0) Then
                AdvMessageBox.Show("FontStyle is required.", "Error", HelperLibrary.AdvMessageBoxIcon.Error)
                txtFontStyle.Focus()
                Return
            End If

            ' An empty box leaves intFontSizeValue at 0, which fails the lower bound below, so a
            ' size is required. For example, " 12 " passes, "100" fails the upper bound and "abc"
            ' fails to parse.
            If txtFontSize.Text.Trim <> "" Then
                If Not Integer.TryParse(txtFontSize.Text.Trim, intFontSizeValue) Then
                    FontSizeinvalid = True
                End If
            End If

            If FontSizeinvalid OrElse intFontSizeValue > 72 OrElse intFontSizeValue < 8 Then
                AdvMessageBox.Show("Enter valid FontSize, it should be integer value between 8 to 72", "Error", HelperLibrary.AdvMessageBoxIcon.Error)
                txtFontSize.Focus()
                Return
            End If

            ' Setting DialogResult closes the form when it is shown with ShowDialog. The
            ' validation failures above return early, so the dialog stays open.
            DialogResult = System.Windows.Forms.DialogResult.OK
        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub

    Private Sub lstFontFamily_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lstFontFamily.SelectedIndexChanged
        Try
            If lstFontFamily.SelectedIndices.Count > 0 Then
                ' Writing the box fires txtFontFamily_TextChanged. That handler clears the
                ' selection and then reselects the same item, because the text now matches it
                ' exactly.
                txtFontFamily.Text = lstFontFamily.Items(lstFontFamily.SelectedIndices(0)).Text
            End If
            ' The style list previews each style in the current family, so its items must be
            ' redrawn after the family changes.
            lstFontStyle.Invalidate()
        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub

    ''' <summary>
    ''' These flags break the loop between the style box and the style list. Each handler sets its
    ''' own flag while it runs, and the list handler returns while either flag is set. That stops
    ''' the box handler's clear-and-reselect steps from writing the box again.
    ''' </summary>
    Private isInsideTxtFontStyle_TextChanged As Boolean = False
    Private isInsideLstFontStyle_SelectedIndexChanged As Boolean = False
    Private Sub lstFontStyle_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lstFontStyle.SelectedIndexChanged
        Try
            If isInsideLstFontStyle_SelectedIndexChanged OrElse isInsideTxtFontStyle_TextChanged OrElse lstFontStyle.SelectedItems.Count = 0 Then
                Return
            End If

            isInsideLstFontStyle_SelectedIndexChanged = True
            Try
                Dim selectedFontstyles As FontStyle = FontStyle.Regular
                For Each lvi As ListViewItem In lstFontStyle.SelectedItems
                    ' Parses each selected item the same way as the SelectedFontStyle getter. The
                    ' box text therefore matches what Save and the Leave handler will read.
                    selectedFontstyles = selectedFontstyles Or CType([Enum].Parse(GetType(FontStyle), lvi.Text), FontStyle)
                Next
                Dim strFontStyle As String = selectedFontstyles.ToString().Replace(",", ";")
                If txtFontStyle.Text <> strFontStyle Then
                    txtFontStyle.Text = strFontStyle
                Else
                    ' Setting Text to an unchanged value raises no TextChanged. The direct call
                    ' still reselects the list from the text, so selecting Regular next to Bold
                    ' ends with only Bold selected.
                    txtFontStyle_TextChanged(Me, EventArgs.Empty)
                End If
            Finally
                isInsideLstFontStyle_SelectedIndexChanged = False
            End Try
        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub

    Private Sub lstFontSize_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lstFontSize.SelectedIndexChanged
        Try
            If lstFontSize.SelectedIndices.Count > 0 Then
                txtFontSize.Text = lstFontSize.Items(lstFontSize.SelectedIndices(0)).Text
            End If
        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub

    Private Sub textbox_MouseClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles txtFontFamily.MouseClick, txtFontStyle.MouseClick
        Try
            Dim clickedTextBox As TextBox = sender
            ' KeyboardForm is shared with the size box handler, so a second on-screen keyboard is
            ' never opened while one exists. Family and style get the QWERTY layout, and size gets
            ' the numeric one.
            If (KeyboardForm Is Nothing) Then
                KeyboardForm = New frmKeyBoard()
                KeyboardForm.ShowKeyboard(sender, clickedTextBox.MaxLength, False, False, HelperLibrary.Keyboard.KeyboardControl.KeyboardTypes.QWERTY, GlobalMessages.Backgrounds.None)
            End If

        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub

    Private Sub txtFontSize_MouseClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles txtFontSize.MouseClick
        Try
            Dim clickedTextBox As TextBox = sender
            If (KeyboardForm Is Nothing) Then
                KeyboardForm = New frmKeyBoard()
                KeyboardForm.ShowKeyboard(sender, clickedTextBox.MaxLength, False, False, HelperLibrary.Keyboard.KeyboardControl.KeyboardTypes.NUMERIC, GlobalMessages.Backgrounds.None)
            End If

        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub

    Private Sub txtFontFamily_TextChanged(sender As Object, e As EventArgs) Handles txtFontFamily.TextChanged
        '' select/focus the item that matches the text
        lstFontFamily.SelectedItems.Clear()
        If txtFontFamily.Text.Length > 2 Then
            Dim itemMatching As ListViewItem = lstFontFamily.FindItemWithText(txtFontFamily.Text)
            If itemMatching IsNot Nothing Then
                ' Scrolls to the first prefix match even when it is not selected. Typing "Ari"
                ' moves the list toward entries starting with "Ari" without selecting one.
                itemMatching.EnsureVisible()
                If itemMatching.Text.ToLower = txtFontFamily.Text.ToLower Then
                    itemMatching.Selected = True
                    lstFontFamily.FocusedItem = itemMatching
                End If
            End If
        End If
    End Sub

    Private Sub txtFontStyle_TextChanged(sender As Object, e As EventArgs) Handles txtFontStyle.TextChanged
        Try
            Dim resultFontStyle As FontStyle = FontStyle.Regular
            If isInsideTxtFontStyle_TextChanged Then
                Return
            End If
            isInsideTxtFontStyle_TextChanged = True
            Try
                Dim strTyped As String = txtFontStyle.Text.Trim()
                ' Clearing raises lstFontStyle_SelectedIndexChanged for each item. That handler
                ' returns at once because isInsideTxtFontStyle_TextChanged is already set.
                lstFontStyle.SelectedItems.Clear()
                If strTyped.Length > 2 Then
                    ' Separators can be commas, spaces or semicolons, and case is ignored. Unknown
                    ' words are dropped without warning. For example, "italic bold" gives Bold Or
                    ' Italic, and "xyz" leaves Regular.
                    Dim tokens As String() = strTyped.Split(New Char() {","c, " "c, ";"c}, StringSplitOptions.RemoveEmptyEntries)
                    Dim validTokens As String() = [Enum].GetNames(GetType(FontStyle))

                    For Each token As String In tokens
                        For Each validToken As String In validTokens
                            If String.Compare(token, validToken, True) = 0 Then
                                resultFontStyle = resultFontStyle Or CType([Enum].Parse(GetType(FontStyle), validToken), FontStyle)
                            End If
                        Next
                    Next

                    ' Splitting the combined value's ToString gives one name per set flag. Typed
                    ' duplicates such as "Bold bold" therefore select Bold only once. A value of
                    ' Regular alone gives "Regular", which selects the Regular item.
                    Dim lststrFonts As String() = resultFontStyle.ToString.Split(New Char() {","c, " "c, ";"c}, StringSplitOptions.RemoveEmptyEntries)
                    For Each strFontStyle As String In lststrFonts
                        If Not String.IsNullOrEmpty(strFontStyle) Then
                            Dim itemMatching As ListViewItem = lstFontStyle.FindItemWithText(strFontStyle)
                            If itemMatching IsNot Nothing Then
                                itemMatching.EnsureVisible()
                                If String.Compare(itemMatching.Text, strFontStyle, True) = 0 AndAlso Not itemMatching.Selected Then
                                    itemMatching.Selected = True
                                End If
                            End If
                        End If
                    Next
                End If
            Finally
                isInsideTxtFontStyle_TextChanged = False
            End Try
        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub

    Private Sub txtFontSize_TextChanged(sender As Object, e As EventArgs) Handles txtFontSize.TextChanged
        '' select/focus the item that matches the text
        lstFontSize.SelectedItems.Clear()
        ' Unlike the family box, there is no length threshold, so each keystroke rescans the list.
        ' "1" scrolls to "10" without selecting it, while "12" selects 12.
        Dim itemMatching As ListViewItem = lstFontSize.FindItemWithText(txtFontSize.Text)
        If itemMatching IsNot Nothing Then
            itemMatching.EnsureVisible()
            If itemMatching.Text.ToLower = txtFontSize.Text.ToLower Then
                itemMatching.Selected = True
                lstFontSize.FocusedItem = itemMatching
            End If
        End If
    End Sub

    Protected Overrides Function ProcessCmdKey(ByRef msg As System.Windows.Forms.Message, ByVal keyData As System.Windows.Forms.Keys) As Boolean
        ' Escape closes the form without setting DialogResult. Returning True marks the key as
        ' handled, so no control receives it.
        If keyData = Keys.Escape Then
            Me.Close()
            Return True
        End If
        Return MyBase.ProcessCmdKey(msg, keyData)
    End Function

    Private Sub lstFontFamily_DrawItem(ByVal sender As Object, ByVal e As DrawListViewItemEventArgs) Handles lstFontFamily.DrawItem
        Try
            If e.Item IsNot Nothing AndAlso Not String.IsNullOrEmpty(e.Item.Text) Then
                Dim fg As Color = e.Item.ForeColor
                Dim bg As Color = e.Item.BackColor

                ' A selected entry is drawn light gray while the list lacks focus, which keeps the
                ' choice visible after focus moves to another control. Selected entries in the
                ' focused list use the system highlight colors.
                If Not lstFontFamily.Focused AndAlso lstFontFamily.SelectedItems.Contains(e.Item) Then
                    '' just draw highlighted item with light gray
                    bg = Color.LightGray
                ElseIf lstFontFamily.SelectedItems.Contains(e.Item) Then
                    bg = SystemColors.Highlight
                    fg = SystemColors.HighlightText
                End If

                Using b As New SolidBrush(bg)
                    e.Graphics.FillRectangle(b, e.Bounds)
                End Using

                ' Each family name is drawn in its own typeface, at the size and style of the
                ' item's font.
                Using f As Font = New Font(e.Item.Text, e.Item.Font.Size, e.Item.Font.Style)
                    Using b As New SolidBrush(fg)
                        e.Graphics.DrawString(e.Item.Text, f, b, e.Bounds)
                    End Using
                End Using
            Else
                e.DrawDefault = True
            End If
        Catch ex As Exception
            ' On any failure while drawing, the list falls back to its default rendering, so the
            ' entry is still shown.
            Log.WriteLine(ex)
            e.DrawDefault = True
        End Try
    End Sub
    Private Sub lstFontStyle_DrawItem(ByVal sender As Object, ByVal e As DrawListViewItemEventArgs) Handles lstFontStyle.DrawItem
        Try
            If e.Item IsNot Nothing AndAlso Not String.IsNullOrEmpty(e.Item.Text) Then
                Dim fg As Color = e.Item.ForeColor
                Dim bg As Color = e.Item.BackColor

                ' The preview family is chosen from the focused family entry, then the first
                ' selected one, and otherwise the item's own font. For example, with Arial
                ' focused, the Italic entry is drawn in Arial Italic.
                Dim fontFamilyName As String = e.Item.Font.FontFamily.Name
                If lstFontFamily.FocusedItem IsNot Nothing AndAlso Not String.IsNullOrEmpty(lstFontFamily.FocusedItem.Text) Then
                    fontFamilyName = lstFontFamily.FocusedItem.Text
                ElseIf lstFontFamily.SelectedItems.Count > 0 AndAlso Not String.IsNullOrEmpty(lstFontFamily.SelectedItems(0).Text) Then
                    fontFamilyName = lstFontFamily.SelectedItems(0).Text
                End If

                If Not lstFontStyle.Focused AndAlso lstFontStyle.SelectedItems.Contains(e.Item) Then
                    '' just draw highlighted item with light gray
                    bg = Color.LightGray
                ElseIf lstFontStyle.SelectedItems.Contains(e.Item) Then
                    bg = SystemColors.Highlight
                    fg = SystemColors.HighlightText
                End If

                Using b As New SolidBrush(bg)
                    e.Graphics.FillRectangle(b, e.Bounds)
                End Using

                ' The item text is parsed as a FontStyle, which relies on LoadFontStyle adding
                ' only enum names.
                Using f As Font = New Font(fontFamilyName, e.Item.Font.Size, CType([Enum].Parse(GetType(FontStyle), e.Item.Text), FontStyle))
                    Using b As New SolidBrush(fg)
                        e.Graphics.DrawString(e.Item.Text, f, b, e.Bounds)
                    End Using
                End Using
            Else
                e.DrawDefault = True
            End If
        Catch ex As Exception
            Log.WriteLine(ex)
            e.DrawDefault = True
        End Try
    End Sub

    Private Sub lstFontSize_DrawItem(ByVal sender As Object, ByVal e As DrawListViewItemEventArgs) Handles lstFontSize.DrawItem
        Try
            If e.Item IsNot Nothing AndAlso Not String.IsNullOrEmpty(e.Item.Text) Then
                Dim fg As Color = e.Item.ForeColor
                Dim bg As Color = e.Item.BackColor

                If Not lstFontSize.Focused AndAlso lstFontSize.SelectedItems.Contains(e.Item) Then
                    '' just draw highlighted item with light gray
                    bg = Color.LightGray
                ElseIf lstFontSize.SelectedItems.Contains(e.Item) Then
                    bg = SystemColors.Highlight
                    fg = SystemColors.HighlightText
                End If

                Using b As New SolidBrush(bg)
                    e.Graphics.FillRectangle(b, e.Bounds)
                End Using
                Using b As New SolidBrush(fg)
                    ' Size entries have no preview and are drawn in the item's own font. Only the
                    ' highlight logic is shared with the other two lists.
                    e.Graphics.DrawString(e.Item.Text, e.Item.Font, b, e.Bounds)
                End Using
            Else
                e.DrawDefault = True
            End If
        Catch ex As Exception
            Log.WriteLine(ex)
            e.DrawDefault = True
        End Try
    End Sub

    Private Sub txtFontStyle_Leave(sender As Object, e As EventArgs) Handles txtFontStyle.Leave
        Try
            ' Rewrites the box in the getter's form when focus leaves. Typed "italic bold" becomes
            ' "Bold; Italic", and text that matches no style becomes empty. The caret then moves
            ' to the end of the text.
            If txtFontStyle.Text <> Me.SelectedFontStyle Then
                txtFontStyle.Text = Me.SelectedFontStyle
                txtFontStyle.Select(txtFontStyle.TextLength, 0)
            End If
        Catch ex As Exception
            Log.WriteLine(ex)
        End Try

    End Sub

End Class
