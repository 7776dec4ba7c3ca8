''' <summary>
''' Class that represents a Status from the Database
''' </summary>
Public Class Status
    Public StatusSys As Long
    Public StatusName As String

    ''' <summary>
    ''' List controls such as ComboBox display ToString, so the status name is what the user sees.
    ''' </summary>
    Public Overrides Function ToString() As String
        Return StatusName
    End Function

End Class
