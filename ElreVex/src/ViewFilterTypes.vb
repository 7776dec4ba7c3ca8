''' <summary>
''' Starts at 1. A zero value is neither a status nor a group filter.
''' </summary>
Public Enum ViewFilterTypes
    ''' <summary>
    ''' A Status Filter (Restrict Status List)
    ''' </summary>
    Status = 1

    ''' <summary>
    ''' A Group Filter (Restrict Group List)
    ''' </summary>
    Group = 2
End Enum
