Public Class Column
    Public ColumnSys As Long
    Public ColumnName As String
    ''' <summary>
    ''' Selection controls call ToString, so each column is listed by ColumnName.
    ''' </summary>
    Public Overrides Function ToString() As String
        Return ColumnName
    End Function
End Class
