''' <summary>
''' Plain record pairing a user ID with a port and option.
''' </summary>
Public Class UserIdQueueItem
    Public UserId As String
    Public ComOption As Integer
    Public PortName As String
End Class
