''' <summary>
''' TextBox that reports a caption as its Text while it is unfocused and its content is empty or
''' only whitespace. OriginalText always gives the real content, and focus changes force a repaint.
''' </summary>
Public Class TextBoxEx
    Inherits Windows.Forms.TextBox

#Region "Member Variables"
    Dim m_captionText As String = String.Empty
#End Region

#Region "Properties"
    <System.ComponentModel.Browsable(False)> _
    Public Shadows Property OriginalText() As String
        Get
            Return MyBase.Text
        End Get
        Set(ByVal value As String)
            MyBase.Text = value
        End Set
    End Property

    Public Property CaptionText() As String
        Get
            Return m_captionText
        End Get
        Set(ByVal value As String)
            m_captionText = value
        End Set
    End Property

    Public Overrides Property Text() As String
        Get
            ' For example, when the box is unfocused with content "  " and caption "Name", this
            ' returns "Name"; once the box is focused it returns "  ".
            If Not Me.Focused AndAlso Me.OriginalText.Trim().Length = 0 AndAlso Me.CaptionText IsNot Nothing AndAlso Me.CaptionText.Trim().Length > 0 Then
                Return Me.CaptionText
            Else
                Return Me.OriginalText
            End If
        End Get
        Set(ByVal value As String)
            ' Writes straight to the real content; the caption only shows up through the getter.
            MyBase.Text = value
        End Set
    End Property
#End Region

#Region "Events"
    Protected Overrides Sub OnEnter(ByVal e As System.EventArgs)
        MyBase.OnEnter(e)
        ' Repaints the whole client area so the change of focus is redrawn.
        Me.Invalidate(Me.ClientRectangle)
    End Sub

    Protected Overrides Sub OnLeave(ByVal e As System.EventArgs)
        MyBase.OnLeave(e)
        Me.Invalidate(Me.ClientRectangle)
    End Sub
#End Region
End Class
