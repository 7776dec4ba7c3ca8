Imports HelperLibrary

''' <summary>
''' The Custom Texts tab: one grid for each kind of screen element (backgrounds, labels, buttons,
''' text box states, other controls and prompts), one row for each member of its GlobalMessages
''' enum, showing the text, font and colours the kiosk's registry holds for it. A click on a cell
''' edits it and writes it to the registry at once; the search boxes filter the rows by name.
''' </summary>
Partial Public Class frmAdmin
    Inherits frmBase

    ''' <summary>
    ''' Matches the grid by reference, not by name, and returns the enum whose members are its rows.
    ''' Any grid not listed, dgvBackgrounds included, falls through to Backgrounds. StyleTable uses
    ''' it to list the rows, and StoreStyle uses it to turn a row's Key back into an enum member.
    ''' </summary>
    Private Function GridEnumType(ByVal grid As DataGridView) As Type
        If grid Is dgvLabels Then Return GetType(GlobalMessages.LabelMessages)
        If grid Is dgvButtons Then Return GetType(GlobalMessages.ButtonMessages)
        If grid Is dgvTextBoxes Then Return GetType(GlobalMessages.TextBoxStates)
        If grid Is dgvCustomControls Then Return GetType(GlobalMessages.CustomControls)
        If grid Is dgvPopups Then Return GetType(GlobalMessages.PromptMessages)
        Return GetType(GlobalMessages.Backgrounds)
    End Function

    ''' <summary>
    ''' Builds the six tables from the registry and binds them to their grids.
    ''' </summary>
    Private Sub LoadCustomTextsTab()
        ' Tag keeps the caption each box first showed, so the Enter, Leave and TextChanged
        ' handlers can tell the caption from a real search. It is set only while still Nothing, so
        ' a reload never takes a typed search as the caption.
        For Each box As TextBox In {txtSearchBackgrounds, txtSearchLabels, txtSearchButtons, txtSearchTextBoxes, txtSearchCustomControls, txtSearchPopups}
            If box.Tag Is Nothing Then box.Tag = box.Text
        Next
        ' The backgrounds table is built by hand, unlike the five style tables. OriginalImage,
        ' filled by the two-argument getter with False, is the image the apply and reset handlers
        ' store back. Image is the one the grid shows.
        tableBackgrounds = New DataTable
        tableBackgrounds.Columns.Add("Key", GetType(Integer))
        tableBackgrounds.Columns.Add("Item", GetType(String))
        tableBackgrounds.Columns.Add("Image", GetType(Image))
        tableBackgrounds.Columns.Add("OriginalImage", GetType(Image))
        tableBackgrounds.Columns.Add("Opacity", GetType(Integer))
        tableBackgrounds.Columns.Add("UseDefaultLogo", GetType(Boolean))
        For Each bk As GlobalMessages.Backgrounds In [Enum].GetValues(GetType(GlobalMessages.Backgrounds))
            ' None and COUNT get no row here, whereas StyleTable skips only COUNT.
            If bk = GlobalMessages.Backgrounds.None OrElse bk = GlobalMessages.Backgrounds.COUNT Then Continue For
            tableBackgrounds.Rows.Add(CInt(bk), ItemName(bk), GlobalMessages.GetRegistryBackgroundImage(bk), GlobalMessages.GetRegistryBackgroundImage(bk, False),
                                      GlobalMessages.GetRegistryBackgroundOpacity(bk), GlobalMessages.GetRegistryBackgroundUseDefaultLogo(bk))
        Next
        ' The flags give each grid its columns. Labels and buttons get text, font and colours;
        ' text boxes get colours only; custom controls get font and colours. Prompts get text
        ' only, because StyleTable drops the colour columns for dgvPopups.
        tableLabels = StyleTable(dgvLabels, True, True)
        tableButtons = StyleTable(dgvButtons, True, True)
        tableTextBoxes = StyleTable(dgvTextBoxes, False, False)
        tableCustomControls = StyleTable(dgvCustomControls, False, True)
        tablePopups = StyleTable(dgvPopups, True, False)
        ' Each grid is bound to its table's DefaultView rather than the table, so
        ' txtSearch_TextChanged can filter it through RowFilter.
        BindGrid(dgvBackgrounds, tableBackgrounds)
        BindGrid(dgvLabels, tableLabels)
        BindGrid(dgvButtons, tableButtons)
        BindGrid(dgvTextBoxes, tableTextBoxes)
        BindGrid(dgvCustomControls, tableCustomControls)
        BindGrid(dgvPopups, tablePopups)
        ' This runs after binding because the grid columns exist only once AutoGenerateColumns has
        ' built them from the view.
        If dgvBackgrounds.Columns.Contains("OriginalImage") Then dgvBackgrounds.Columns("OriginalImage").Visible = False
        ' Loading only reads the registry, so the flag starts False. StoreStyle and the background
        ' handlers set it True once something is written.
        saveCustomizationSettings = False
    End Sub

    ''' <summary>
    ''' Trims trailing underscores and puts a space wherever a lowercase letter is followed by an
    ''' uppercase one. For example, "WelcomeText_" becomes "Welcome Text". Two capitals in a row are
    ''' not split. The result fills the Item column, which is what the search matches.
    ''' </summary>
    Private Shared Function ItemName(ByVal value As Object) As String
        Return System.Text.RegularExpressions.Regex.Replace(value.ToString.TrimEnd("_"c), "([a-z])([A-Z])", "$1 $2")
    End Function

    ''' <summary>
    ''' One row per member of the grid's enum (COUNT left out). The registry getters are
    ''' overloaded per enum, so the member is passed as Object and the overload is chosen when
    ''' the call runs.
    ''' </summary>
    Private Function StyleTable(ByVal grid As DataGridView, ByVal hasText As Boolean, ByVal hasFont As Boolean) As DataTable
        Dim table As New DataTable
        table.Columns.Add("Key", GetType(Integer))
        table.Columns.Add("Item", GetType(String))
        If hasText Then table.Columns.Add("Text", GetType(String))
        If hasFont Then
            table.Columns.Add("Font", GetType(String))
            table.Columns.Add("Size", GetType(String))
            table.Columns.Add("Style", GetType(String))
        End If
        ' The prompt case is decided by grid identity, not by a parameter, so prompts never get
        ' colour columns whatever flags are passed.
        Dim isPrompt As Boolean = grid Is dgvPopups
        If Not isPrompt Then
            table.Columns.Add("Fore Color", GetType(Integer))
            table.Columns.Add("Back Color", GetType(Integer))
        End If
        ' GetValues yields boxed enum members. Keeping each one as Object preserves its enum type
        ' for the late-bound getters. CInt stores its underlying number as Key, which StoreStyle
        ' turns back with Enum.ToObject.
        For Each value As Object In [Enum].GetValues(GridEnumType(grid))
            ' COUNT is matched by name because the enum type differs from grid to grid.
            If value.ToString = "COUNT" Then Continue For
            Dim row As DataRow = table.NewRow
            row("Key") = CInt(value)
            row("Item") = ItemName(value)
            If hasText Then row("Text") = TextOf(value)
            If hasFont Then
                row("Font") = GlobalMessages.GetRegistryFontFamily(value)
                row("Size") = GlobalMessages.GetRegistryFontSize(value)
                row("Style") = GlobalMessages.GetRegistryFontStyle(value)
            End If
            If Not isPrompt Then
                row("Fore Color") = GlobalMessages.GetRegistryForeColorArgb(value)
                row("Back Color") = GlobalMessages.GetRegistryBackColorArgb(value)
            End If
            table.Rows.Add(row)
        Next
        ' Marks every row Unchanged, so the values just read are the table's baseline rather than
        ' pending additions.
        table.AcceptChanges()
        Return table
    End Function

    ''' <summary>
    ''' The stored text, else the built-in one, as typed (placeholders such as {GuestName_upper}
    ''' are left in).
    ''' </summary>
    Private Shared Function TextOf(ByVal msg As Object) As String
        ' Nothing or an empty stored text falls back to the default. This means a text cleared to
        ' empty shows the built-in text again after StoreStyle reads it back.
        Dim text As String = GlobalMessages.GetRegistryText(msg)
        If String.IsNullOrEmpty(text) Then text = GlobalMessages.GetDefaultText(msg)
        Return text
    End Function

    ''' <summary>
    ''' Columns are generated from the view's DataTable columns, so their DataPropertyName equals
    ''' the table column names the handlers test. Every column is read-only because edits go through
    ''' the dialogs opened by dgvStyle_CellClick. Key stays in the data for StoreStyle but is
    ''' hidden.
    ''' </summary>
    Private Sub BindGrid(ByVal grid As DataGridView, ByVal table As DataTable)
        grid.AutoGenerateColumns = True
        grid.DataSource = table.DefaultView
        If grid.Columns.Contains("Key") Then grid.Columns("Key").Visible = False
        For Each column As DataGridViewColumn In grid.Columns
            column.ReadOnly = True
        Next
    End Sub

    ''' <summary>
    ''' Maps each button and search box to the grid it acts on. The prompts grid has only a search
    ''' box. Any other sender is returned as itself if it is a DataGridView, else Nothing.
    ''' </summary>
    Private Function GridOf(ByVal sender As Object) As DataGridView
        If sender Is btnApplyStyleLabels OrElse sender Is btnResetStyleLabels OrElse sender Is txtSearchLabels Then Return dgvLabels
        If sender Is btnApplyStyleButtons OrElse sender Is btnResetStyleButtons OrElse sender Is txtSearchButtons Then Return dgvButtons
        If sender Is btnApplyStyleTextBoxes OrElse sender Is btnResetStyleTextBoxes OrElse sender Is txtSearchTextBoxes Then Return dgvTextBoxes
        If sender Is btnApplyStyleCustomControls OrElse sender Is btnResetStyleCustomControls OrElse sender Is txtSearchCustomControls Then Return dgvCustomControls
        If sender Is txtSearchPopups Then Return dgvPopups
        If sender Is txtSearchBackgrounds OrElse sender Is btnApplyBackground OrElse sender Is btnResetBackground Then Return dgvBackgrounds
        Return TryCast(sender, DataGridView)
    End Function

    ''' <summary>
    ''' Goes through DataBoundItem because, once the view is sorted or filtered, a grid row index no
    ''' longer matches the table's row index. An index out of range, or a row with no DataRowView
    ''' behind it, yields Nothing.
    ''' </summary>
    Private Function RowOf(ByVal grid As DataGridView, ByVal rowIndex As Integer) As DataRow
        If rowIndex < 0 OrElse rowIndex >= grid.Rows.Count Then Return Nothing
        Dim view As DataRowView = TryCast(grid.Rows(rowIndex).DataBoundItem, DataRowView)
        Return If(view Is Nothing, Nothing, view.Row)
    End Function

    ''' <summary>
    ''' Writes one cell of a style row to the registry and to the row.
    ''' </summary>
    Private Sub StoreStyle(ByVal grid As DataGridView, ByVal row As DataRow, ByVal column As String, ByVal value As Object)
        ' Rebuilds the typed enum member from the stored integer so the overloaded setters pick
        ' the right enum. For example, Key 3 in dgvButtons becomes the ButtonMessages member whose
        ' value is 3.
        Dim msg As Object = [Enum].ToObject(GridEnumType(grid), row("Key"))
        ' A column name not listed writes nothing to the registry or the row, but the flag below
        ' is still set.
        Select Case column
            Case "Text" : GlobalMessages.SetRegistryText(msg, CStr(value))
            Case "Font" : GlobalMessages.SetRegistryFontFamily(msg, CStr(value))
            Case "Size" : GlobalMessages.SetRegistryFontSize(msg, CStr(value))
            Case "Style" : GlobalMessages.SetRegistryFontStyle(msg, CStr(value))
            Case "Fore Color" : GlobalMessages.SetRegistryForeColorArgb(msg, CInt(value))
            Case "Back Color" : GlobalMessages.SetRegistryBackColorArgb(msg, CInt(value))
        End Select
        ' Unset values read back as the defaults, so the row shows what the kiosk will use.
        Select Case column
            Case "Text" : row(column) = TextOf(msg)
            Case "Font" : row(column) = GlobalMessages.GetRegistryFontFamily(msg)
            Case "Size" : row(column) = GlobalMessages.GetRegistryFontSize(msg)
            Case "Style" : row(column) = GlobalMessages.GetRegistryFontStyle(msg)
            Case "Fore Color" : row(column) = GlobalMessages.GetRegistryForeColorArgb(msg)
            Case "Back Color" : row(column) = GlobalMessages.GetRegistryBackColorArgb(msg)
        End Select
        saveCustomizationSettings = True
    End Sub

    ''' <summary>
    ''' tableLabels stays Nothing until LoadCustomTextsTab has run, so this and tabAdmin_Selecting
    ''' load the tab once. If loading throws, the error is logged and the next selection tries
    ''' again.
    ''' </summary>
    Private Sub TabControlCustomTexts_SelectedIndexChanged(sender As Object, e As EventArgs) Handles TabControlCustomTexts.SelectedIndexChanged
        Try
            If tableLabels Is Nothing Then LoadCustomTextsTab()
        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Selecting fires before the page is shown, so the grids are already filled when the Custom
    ''' Texts page appears.
    ''' </summary>
    Private Sub tabAdmin_Selecting(sender As Object, e As TabControlCancelEventArgs) Handles tabAdmin.Selecting
        Try
            If e.TabPage Is TabCustomTexts AndAlso tableLabels Is Nothing Then LoadCustomTextsTab()
        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Text cells open the keyboard, font cells the font picker and colour cells a colour dialog;
    ''' a background row opens the background editor.
    ''' </summary>
    Private Sub dgvStyle_CellClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgvLabels.CellClick, dgvButtons.CellClick,
            dgvTextBoxes.CellClick, dgvCustomControls.CellClick, dgvPopups.CellClick, dgvBackgrounds.CellClick
        Try
            Dim grid As DataGridView = CType(sender, DataGridView)
            Dim row As DataRow = RowOf(grid, e.RowIndex)
            ' Header clicks give row index -1 and row-header clicks give column index -1. Both are
            ' ignored, as are rows with no DataRow behind them.
            If row Is Nothing OrElse e.ColumnIndex < 0 Then Return
            ' DataPropertyName is used instead of the header text or column position, so the
            ' checks below still hold if columns are reordered.
            Dim column As String = grid.Columns(e.ColumnIndex).DataPropertyName
            ' Every cell of a background row opens the editor, whatever column was clicked.
            If grid Is dgvBackgrounds Then
                Dim bk As GlobalMessages.Backgrounds = CType(row("Key"), GlobalMessages.Backgrounds)
                ' The editor receives the DataRow itself through BackgroundOption. On OK, only its
                ' original image, opacity and logo flag are written to the registry.
                Using editor As New frmAddEditBackground(bk, Convert.ToString(row("Item")))
                    editor.BackgroundOption = row
                    If editor.ShowDialog(Me) = DialogResult.OK Then
                        GlobalMessages.SetRegistryBackgroundImage(bk, editor.BackgroundOriginalImageObject, editor.BackgroundOpacity, editor.UseDefaultLogo)
                        saveCustomizationSettings = True
                    End If
                End Using
            ElseIf column = "Text" Then
                ' A non-Nothing KeyboardForm means a keyboard is already open, so the click is
                ' ignored. It is reset to Nothing after the dialog closes so the next click
                ' creates a fresh one.
                If KeyboardForm Is Nothing Then
                    KeyboardForm = New frmKeyBoard()
                    KeyboardForm.UseStyle = False
                    KeyboardForm.KeyboardResults = Convert.ToString(row("Text"))
                    If KeyboardForm.ShowDialog() = DialogResult.OK Then StoreStyle(grid, row, "Text", KeyboardForm.KeyboardResults)
                    KeyboardForm = Nothing
                End If
            ElseIf column = "Font" OrElse column = "Size" OrElse column = "Style" Then
                ' Any of the three font cells opens the picker preloaded with all three values. OK
                ' stores all three, one after another, each read back into the row.
                Using picker As New FontPicker
                    picker.SelectedFontFamily = Convert.ToString(row("Font"))
                    picker.SelectedFontSize = Convert.ToString(row("Size"))
                    picker.SelectedFontStyle = Convert.ToString(row("Style"))
                    If picker.ShowDialog(Me) = DialogResult.OK Then
                        StoreStyle(grid, row, "Font", picker.SelectedFontFamily)
                        StoreStyle(grid, row, "Size", picker.SelectedFontSize)
                        StoreStyle(grid, row, "Style", picker.SelectedFontStyle)
                    End If
                End Using
            ElseIf column = "Fore Color" OrElse column = "Back Color" Then
                Using dlg As New ColorDialog
                    ' Colours are kept as ARGB integers. For example, -16777216 is 0xFF000000,
                    ' opaque black. Only the clicked column is stored on OK.
                    dlg.Color = Color.FromArgb(Convert.ToInt32(row(column)))
                    If dlg.ShowDialog(Me) = DialogResult.OK Then StoreStyle(grid, row, column, dlg.Color.ToArgb)
                End Using
            End If
        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Colour cells show the colour itself rather than its ARGB number.
    ''' </summary>
    Private Sub dgvStyle_CellFormatting(sender As Object, e As DataGridViewCellFormattingEventArgs) Handles dgvLabels.CellFormatting, dgvButtons.CellFormatting,
            dgvTextBoxes.CellFormatting, dgvCustomControls.CellFormatting, dgvPopups.CellFormatting
        Dim grid As DataGridView = CType(sender, DataGridView)
        ' Empty and DBNull values are skipped before Convert.ToInt32 can fail on them.
        ' dgvBackgrounds is not wired to this handler.
        If e.ColumnIndex < 0 OrElse e.Value Is Nothing OrElse IsDBNull(e.Value) Then Return
        Dim column As String = grid.Columns(e.ColumnIndex).DataPropertyName
        If column = "Fore Color" OrElse column = "Back Color" Then
            ' The cell text is blanked and the colour becomes the cell background.
            ' SelectionBackColor gets the same colour so a selected row still shows it.
            Dim c As Color = Color.FromArgb(Convert.ToInt32(e.Value))
            e.CellStyle.BackColor = c
            e.CellStyle.SelectionBackColor = c
            e.Value = String.Empty
            e.FormattingApplied = True
        End If
    End Sub

    Private Sub dgvStyle_SelectionChanged(sender As Object, e As EventArgs) Handles dgvLabels.SelectionChanged, dgvButtons.SelectionChanged,
            dgvTextBoxes.SelectionChanged, dgvCustomControls.SelectionChanged, dgvPopups.SelectionChanged, dgvBackgrounds.SelectionChanged
        Dim grid As DataGridView = CType(sender, DataGridView)
        ' The apply and reset buttons are enabled only while the grid has a current row. dgvPopups
        ' has no such buttons, so no branch matches it.
        Dim selected As Boolean = grid.CurrentRow IsNot Nothing
        If grid Is dgvLabels Then : btnApplyStyleLabels.Enabled = selected : btnResetStyleLabels.Enabled = selected
        ElseIf grid Is dgvButtons Then : btnApplyStyleButtons.Enabled = selected : btnResetStyleButtons.Enabled = selected
        ElseIf grid Is dgvTextBoxes Then : btnApplyStyleTextBoxes.Enabled = selected : btnResetStyleTextBoxes.Enabled = selected
        ElseIf grid Is dgvCustomControls Then : btnApplyStyleCustomControls.Enabled = selected : btnResetStyleCustomControls.Enabled = selected
        ElseIf grid Is dgvBackgrounds Then : btnApplyBackground.Enabled = selected : btnResetBackground.Enabled = selected
        End If
    End Sub

    ''' <summary>
    ''' After sorting, the current row stays in view.
    ''' </summary>
    Private Sub dgvStyle_Sorted(sender As Object, e As EventArgs) Handles dgvLabels.Sorted, dgvButtons.Sorted, dgvTextBoxes.Sorted,
            dgvCustomControls.Sorted, dgvPopups.Sorted, dgvBackgrounds.Sorted
        Dim grid As DataGridView = CType(sender, DataGridView)
        ' Scrolls so the current row becomes the first one displayed after the view is reordered.
        If grid.CurrentRow IsNot Nothing AndAlso grid.CurrentRow.Index >= 0 Then grid.FirstDisplayedScrollingRowIndex = grid.CurrentRow.Index
    End Sub

    ''' <summary>
    ''' "Apply Selected Setting To All": the font and colours of the selected row go to every row the
    ''' grid shows.
    ''' </summary>
    Private Sub btnApplyStyle_Click(sender As Object, e As EventArgs) Handles btnApplyStyleLabels.Click, btnApplyStyleButtons.Click,
            btnApplyStyleTextBoxes.Click, btnApplyStyleCustomControls.Click
        Try
            Dim grid As DataGridView = GridOf(sender)
            ' The current row is the source and is itself left unchanged. Text is never copied;
            ' only the five style columns are.
            Dim source As DataRow = If(grid.CurrentRow Is Nothing, Nothing, RowOf(grid, grid.CurrentRow.Index))
            If source Is Nothing Then Return
            Dim columns As String() = {"Font", "Size", "Style", "Fore Color", "Back Color"}
            ' grid.Rows holds only the rows the filtered view shows, so rows hidden by a search
            ' keep their style. Each column is written to the registry on its own. For example, 10
            ' visible label rows give 9 × 5 StoreStyle calls.
            For i As Integer = 0 To grid.Rows.Count - 1
                Dim row As DataRow = RowOf(grid, i)
                If row Is Nothing OrElse row Is source Then Continue For
                For Each column As String In columns
                    ' Text boxes have no font columns, so the Contains check keeps the copy to the
                    ' columns the table has.
                    If row.Table.Columns.Contains(column) Then StoreStyle(grid, row, column, source(column))
                Next
            Next
        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub

    ''' <summary>
    ''' "Apply Default Style": the selected row's font and colours are cleared, so the defaults
    ''' apply again.
    ''' </summary>
    Private Sub btnResetStyle_Click(sender As Object, e As EventArgs) Handles btnResetStyleLabels.Click, btnResetStyleButtons.Click,
            btnResetStyleTextBoxes.Click, btnResetStyleCustomControls.Click
        Try
            Dim grid As DataGridView = GridOf(sender)
            Dim row As DataRow = If(grid.CurrentRow Is Nothing, Nothing, RowOf(grid, grid.CurrentRow.Index))
            If row Is Nothing Then Return
            ' Writes an empty string to each font column and 0 to each colour column. StoreStyle
            ' then reads each value back, so the row shows what the getters return for those
            ' stored values.
            For Each column As String In {"Font", "Size", "Style"}
                If row.Table.Columns.Contains(column) Then StoreStyle(grid, row, column, String.Empty)
            Next
            For Each column As String In {"Fore Color", "Back Color"}
                If row.Table.Columns.Contains(column) Then StoreStyle(grid, row, column, 0)
            Next
        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub

    ''' <summary>
    ''' "Apply Selected Setting To All" for backgrounds: the selected image and opacity go to every
    ''' background the grid shows.
    ''' </summary>
    Private Sub btnApplyBackground_Click(sender As Object, e As EventArgs) Handles btnApplyBackground.Click
        Try
            ' Unlike the style grids, this copies the source's original image, displayed image and
            ' opacity. Each target keeps its own UseDefaultLogo, which is passed back unchanged to
            ' the setter.
            Dim source As DataRow = If(dgvBackgrounds.CurrentRow Is Nothing, Nothing, RowOf(dgvBackgrounds, dgvBackgrounds.CurrentRow.Index))
            If source Is Nothing Then Return
            ' As with styles, only the rows the search leaves visible are changed.
            For i As Integer = 0 To dgvBackgrounds.Rows.Count - 1
                Dim row As DataRow = RowOf(dgvBackgrounds, i)
                If row Is Nothing OrElse row Is source Then Continue For
                Dim bk As GlobalMessages.Backgrounds = CType(row("Key"), GlobalMessages.Backgrounds)
                GlobalMessages.SetRegistryBackgroundImage(bk, TryCast(source("OriginalImage"), Image), Convert.ToInt32(source("Opacity")), Convert.ToBoolean(row("UseDefaultLogo")))
                row("OriginalImage") = source("OriginalImage")
                row("Image") = source("Image")
                row("Opacity") = source("Opacity")
            Next
            saveCustomizationSettings = True
        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub

    ''' <summary>
    ''' "Apply Default Background": the selected background goes back to the kiosk's own image.
    ''' </summary>
    Private Sub btnResetBackground_Click(sender As Object, e As EventArgs) Handles btnResetBackground.Click
        Try
            Dim row As DataRow = If(dgvBackgrounds.CurrentRow Is Nothing, Nothing, RowOf(dgvBackgrounds, dgvBackgrounds.CurrentRow.Index))
            If row Is Nothing Then Return
            Dim bk As GlobalMessages.Backgrounds = CType(row("Key"), GlobalMessages.Backgrounds)
            ' The default image is stored with opacity 100 and the default logo flag.
            ' OriginalImage takes that image directly, while Image is read back from the registry
            ' so it shows what the getter returns.
            Dim image As Image = GlobalMessages.GetDefaultBackgroundImage(bk)
            GlobalMessages.SetRegistryBackgroundImage(bk, image, 100, GlobalMessages.GetDefaultBackgroundUseDefaultLogo(bk))
            row("OriginalImage") = image
            row("Image") = GlobalMessages.GetRegistryBackgroundImage(bk)
            row("Opacity") = 100
            row("UseDefaultLogo") = GlobalMessages.GetDefaultBackgroundUseDefaultLogo(bk)
            saveCustomizationSettings = True
        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub

    ''' <summary>
    ''' The search boxes show their caption until one is entered; the text filters the rows by
    ''' name.
    ''' </summary>
    Private Sub txtSearch_Enter(sender As Object, e As EventArgs) Handles txtSearchBackgrounds.Enter, txtSearchLabels.Enter, txtSearchButtons.Enter,
            txtSearchTextBoxes.Enter, txtSearchCustomControls.Enter, txtSearchPopups.Enter
        Dim box As TextBox = CType(sender, TextBox)
        ' Tag is captured here too in case the box is entered before LoadCustomTextsTab has run.
        ' The box is cleared only while it still shows its caption, so a typed search survives
        ' re-entry.
        If box.Tag Is Nothing Then box.Tag = box.Text
        If box.Text = Convert.ToString(box.Tag) Then box.Text = String.Empty
    End Sub

    Private Sub txtSearch_Leave(sender As Object, e As EventArgs) Handles txtSearchBackgrounds.Leave, txtSearchLabels.Leave, txtSearchButtons.Leave,
            txtSearchTextBoxes.Leave, txtSearchCustomControls.Leave, txtSearchPopups.Leave
        Dim box As TextBox = CType(sender, TextBox)
        ' Whitespace-only text counts as empty and brings back the caption. The resulting
        ' TextChanged sees the caption and clears the filter.
        If box.Text.Trim = String.Empty AndAlso box.Tag IsNot Nothing Then box.Text = Convert.ToString(box.Tag)
    End Sub

    Private Sub txtSearch_TextChanged(sender As Object, e As EventArgs) Handles txtSearchBackgrounds.TextChanged, txtSearchLabels.TextChanged,
            txtSearchButtons.TextChanged, txtSearchTextBoxes.TextChanged, txtSearchCustomControls.TextChanged, txtSearchPopups.TextChanged
        Try
            Dim box As TextBox = CType(sender, TextBox)
            Dim grid As DataGridView = GridOf(sender)
            Dim view As DataView = TryCast(grid.DataSource, DataView)
            If view Is Nothing Then Return
            ' The caption or a blank box means no filter. Each grid's filter is also kept in its
            ' own searchFilter field.
            Dim filter As String = If(box.Text = Convert.ToString(box.Tag), String.Empty, box.Text.Trim)
            If sender Is txtSearchBackgrounds Then searchFilterBackgrounds = filter
            If sender Is txtSearchLabels Then searchFilterLabels = filter
            If sender Is txtSearchButtons Then searchFilterButtons = filter
            If sender Is txtSearchTextBoxes Then searchFilterTextBoxes = filter
            If sender Is txtSearchCustomControls Then searchFilterCustomControls = filter
            If sender Is txtSearchPopups Then searchFilterPopups = filter
            ' Single quotes are doubled for the string literal. The characters "[", "%" and "*"
            ' are wrapped in brackets so LIKE matches them literally. "[" is replaced first so the
            ' brackets added by the later replaces are not escaped again. For example, "50%" gives
            ' "Item LIKE '%50[%]%'".
            view.RowFilter = If(filter = String.Empty, String.Empty, "Item LIKE '%" & filter.Replace("'", "''").Replace("[", "[[]").Replace("%", "[%]").Replace("*", "[*]") & "%'")
        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub

End Class
