''' <summary>
''' Starts at 1. Zero matches neither input method.
''' </summary>
Public Enum InputMethodTypes
    ''' <summary>
    ''' We're doing a freeform textbox
    ''' </summary>
    FreeformTextbox = 1

    ''' <summary>
    ''' We're doing a ListBox of items
    ''' </summary>
    ListOfOptions = 2
End Enum
