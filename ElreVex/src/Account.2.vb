' Pairs an account's Long identifier with its display name.
Imports HelperLibrary

Public Class Account
    Public AccountSys As Long
    Public AccountName As String

    ''' <summary>
    ''' Converting to text yields only the name, never the identifier.
    ''' </summary>
    Public Overrides Function ToString() As String
        Return AccountName
    End Function
End Class
