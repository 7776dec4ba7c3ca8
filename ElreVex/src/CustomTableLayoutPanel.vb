''' <summary>
''' A TableLayoutPanel that paints itself with double buffering and can be scrolled one page at a
''' time by code, moving by the vertical scroll bar's LargeChange and stopping at its Minimum or
''' Maximum.
''' </summary>
Public Class CustomTableLayoutPanel : Inherits TableLayoutPanel
    Public Sub New()
        SetStyle(ControlStyles.UserPaint Or ControlStyles.AllPaintingInWmPaint Or ControlStyles.OptimizedDoubleBuffer, True)
    End Sub

    ' Helper method to scroll one page down
    Public Sub ScrollPageDown()
        Dim NewScrollvalue As Integer = VerticalScroll.Value + VerticalScroll.LargeChange
        ' Clamp to Maximum, so a page step near the bottom lands exactly on the last position. For
        ' example, Value 180 plus LargeChange 50 against Maximum 200 gives 200.
        If NewScrollvalue > VerticalScroll.Maximum Then NewScrollvalue = VerticalScroll.Maximum

        ' Skip the assignment and repaint when already at the bottom.
        If VerticalScroll.Value <> NewScrollvalue Then
            VerticalScroll.Value = NewScrollvalue
            Invalidate()
            Refresh()

            VerticalScroll.Value = NewScrollvalue
        End If

    End Sub

    ' Helper method to scroll one page up
    Public Sub ScrollPageUp()
        Dim NewScrollvalue As Integer = VerticalScroll.Value - VerticalScroll.LargeChange
        ' Clamp to Minimum, so a page step near the top lands on the first position.
        If NewScrollvalue < VerticalScroll.Minimum Then NewScrollvalue = VerticalScroll.Minimum

        If VerticalScroll.Value <> NewScrollvalue Then
            VerticalScroll.Value = NewScrollvalue
            Invalidate()
            Refresh()

            VerticalScroll.Value = NewScrollvalue
        End If

    End Sub

End Class
