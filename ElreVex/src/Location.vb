''' <summary>
''' Pairs a Long LocationSys key with LocationName, which ToString returns for display.
''' </summary>
Public Class Location
    Public LocationSys As Long
    Public LocationName As String
    Public Overrides Function ToString() As String
        Return LocationName
    End Function
End Class
