''' <summary>
''' Starts at 1. A zero value names no grouping field.
''' </summary>
Public Enum ViewGroupByTypes
    ''' <summary>
    ''' Group by Location
    ''' </summary>
    Location = 1

    ''' <summary>
    ''' Group by the group to transfer the patient to
    ''' </summary>
    Group = 2

    ''' <summary>
    ''' Group by Status Location 
    ''' </summary>
    StatusLocation = 3
End Enum
