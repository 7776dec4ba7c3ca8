''' <summary>
''' Serializable Exception subclass that adds no members, passing its message and inner exception to
''' Exception.
''' </summary>
<Serializable()> _
Public Class ExpiredException
    Inherits Exception
    Public Sub New()
    End Sub

    Public Sub New(ByVal message As String)
        MyBase.New(message)
    End Sub

    Public Sub New(ByVal message As String, ByVal inner As Exception)
        MyBase.New(message, inner)
    End Sub
End Class
