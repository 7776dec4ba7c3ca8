' Holds a user ID together with a port name and an integer option.
Imports System.Net.Http

Public Class UserIdQueueItem
    Public UserId As String
    Public ComOption As Integer
    Public PortName As String
End Class
