''' <summary>
''' A TableLayoutPanel that paints itself double-buffered and scrolls vertically one page
''' (LargeChange) at a time, clamped to the scroll range. Each scroll sets the position, repaints at
''' once, then sets the same position again.
''' </summary>
Public Class CustomTableLayoutPanel
    Inherits TableLayoutPanel
    Sub New()
        SetStyle(ControlStyles.UserPaint Or ControlStyles.AllPaintingInWmPaint Or ControlStyles.OptimizedDoubleBuffer, True)
    End Sub
    Public Sub ScrollPageDown()
        Dim targetScroll = VerticalScroll.Value + VerticalScroll.LargeChange
        ' Clamps the step, e.g. Value 90, LargeChange 20, Maximum 100 gives 100, not 110.
        If targetScroll > VerticalScroll.Maximum Then
            targetScroll = VerticalScroll.Maximum
        End If
        If VerticalScroll.Value <> targetScroll Then
            VerticalScroll.Value = targetScroll
            Invalidate()
            Refresh()
            VerticalScroll.Value = targetScroll
        End If
    End Sub
    Public Sub ScrollPageUp()
        Dim targetScroll = VerticalScroll.Value - VerticalScroll.LargeChange
        If targetScroll < VerticalScroll.Minimum Then
            targetScroll = VerticalScroll.Minimum
        End If
        ' Already at Minimum means no change and no repaint.
        If VerticalScroll.Value <> targetScroll Then
            VerticalScroll.Value = targetScroll
            Invalidate()
            Refresh()
            VerticalScroll.Value = targetScroll
        End If
    End Sub
End Class
