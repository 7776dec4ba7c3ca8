' A TextBox that shows a caption in place of its real text whenever it is unfocused and blank, so
' the caption works as a placeholder. Text applies that substitution when read, OriginalText reads
' and writes the underlying value directly, and OnEnter and OnLeave repaint the control as focus
' changes.
Imports System.ComponentModel

Public Class TextBoxEx
    Inherits TextBox

    Dim m_captionText As String = String.Empty

    <Browsable(False)> _
    Public Property OriginalText() As String
        Get
            Return MyBase.Text
        End Get
        Set(ByVal Value As String)
            MyBase.Text = Value
        End Set
    End Property

    Public Property CaptionText() As String
        Get
            Return m_captionText
        End Get
        Set(ByVal Value As String)
            m_captionText = Value
        End Set
    End Property

    Public Overrides Property Text() As String
        Get
            Dim m_Text As String

            ' Whitespace-only text counts as blank, and a caption that is Nothing or
            ' whitespace-only is ignored; for example, text "  " with caption "Name" reads back as
            ' "Name" while unfocused.
            If Not (Me.Focused) AndAlso MyBase.Text.Trim.Length() = 0 AndAlso
              CaptionText IsNot Nothing AndAlso CaptionText.Trim.Length > 0 Then
                m_Text = CaptionText
            Else
                m_Text = (MyBase.Text)
            End If

            Return m_Text
        End Get

        Set(ByVal Value As String)
            MyBase.Text = Value
        End Set
    End Property

    Protected Overrides Sub OnEnter(ByVal e As System.EventArgs)
        MyBase.OnEnter(e)
        MyBase.Invalidate(Me.ClientRectangle)
    End Sub

    Protected Overrides Sub OnLeave(ByVal e As System.EventArgs)
        MyBase.OnLeave(e)
        MyBase.Invalidate(Me.ClientRectangle)
    End Sub

End Class
