''' <summary>
''' Pairs a Long GroupSys key with GroupName, which ToString returns for display.
''' </summary>
Public Class Group
    Public GroupSys As Long
    Public GroupName As String
    Public Overrides Function ToString() As String
        Return GroupName
    End Function
End Class
