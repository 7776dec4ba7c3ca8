' A Windows Forms DataGrid that can be scrolled to a row by number and that ignores column
' resizing and header clicks. Each mouse move and press is hit-tested first, and only those
' outside the blocked zones reach the base handlers. Any exception in these handlers is logged
' instead of raised.
Namespace CustomGrid
Public Class CustomDataGrid
    Inherits System.Windows.Forms.DataGrid

    Sub New()

        MyBase.new()

    End Sub

    Public Sub ScrollToRow(ByVal theRow As Integer)

        ' Scroll to a row

        On Error Resume Next

        ' With no data source bound there is nothing to scroll, so it returns at once; On Error
        ' Resume Next also swallows any error from the scroll call below.
        If Me.DataSource Is Nothing Then Exit Sub

        ' Calls the grid's protected vertical-scroll handler directly, passing theRow as the new
        ' scroll value.
        Call Me.GridVScrolled(Me, New ScrollEventArgs(ScrollEventType.LargeIncrement, theRow))

    End Sub

    Protected Overrides Sub OnMouseMove(ByVal e As System.Windows.Forms.MouseEventArgs)
        Try
            Dim hti As DataGrid.HitTestInfo = Me.HitTest(e.X, e.Y)
            ' A move over a column resize border never reaches the base handler, so the mouse
            ' cannot drag a column width.
            If hti.Type = DataGrid.HitTestType.ColumnResize Then
            Else
                MyBase.OnMouseMove(e)
            End If
        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub

    Protected Overrides Sub OnMouseDown(ByVal e As System.Windows.Forms.MouseEventArgs)
        Try
            Log.WriteLine("Mouse down on a grid.")
            Dim hti As DataGrid.HitTestInfo = Me.HitTest(e.X, e.Y)
            ' A press on a resize border or a column header is dropped, so the base grid neither
            ' starts a resize nor acts on a header click; every other press goes through.
            If hti.Type = DataGrid.HitTestType.ColumnResize Then
            ElseIf hti.Type = DataGrid.HitTestType.ColumnHeader Then
            Else
                MyBase.OnMouseDown(e)
            End If
        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub

End Class
End Namespace
