''' <summary>
''' Starts at 1. A zero value matches none of the three button layouts.
''' </summary>
Public Enum ViewGroupingTypes
    ''' <summary>
    ''' We are grouping the buttons by the header
    ''' </summary>
    Header = 1

    ''' <summary>
    ''' We are grouping the buttons by the page.
    ''' </summary>
    PerPage = 2

    ''' <summary>
    ''' We are grouping buttons side by side horizontally
    ''' </summary>
    SideBySide = 3
End Enum
