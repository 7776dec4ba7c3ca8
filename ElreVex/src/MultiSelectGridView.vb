''' <summary>
''' A mouse-down on any data-row cell toggles that row's selection, while header clicks (row index
''' -1) change nothing.
''' </summary>
Public Class MultiSelectGridView
    Inherits HelperLibrary.AdvDataGridView
    Protected Overrides Sub OnCellMouseDown(e As DataGridViewCellMouseEventArgs)
        If e.RowIndex >= 0 Then
            Rows(e.RowIndex).Selected = Not Rows(e.RowIndex).Selected
        End If
    End Sub
End Class
