''' <summary>
''' Holds an account's numeric identifier and name, and displays as the name.
''' </summary>
Public Class Account
    Public AccountSys As Long
    Public AccountName As String

    Public Overrides Function ToString() As String
        Return AccountName
    End Function

End Class
