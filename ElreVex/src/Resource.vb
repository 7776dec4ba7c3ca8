' Holds the selected resource status and event, with flags marking a reservation or event edit in
' progress.
Imports DAEIOBoard.BasicData

Public Class Resource

    Public SelectedResource As BDResourceStatus
    Public SelectedEvent As BDEvents
    Public ResourceReservationInProcess As Boolean
    Public ResourceEventEditInProcess As Boolean

End Class
