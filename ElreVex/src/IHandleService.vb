''' <summary>
''' Implementers receive service start, stop and string-described status change notifications.
''' </summary>
Public Interface IHandleService
    Sub ServiceStarted()
    Sub ServiceStopped()
    Sub ServiceStatusChanged(state As String)
End Interface
