''' <summary>
''' Three login screens from zero; an unset value means EmployeeLoginScreen.
''' </summary>
Public Enum EmployeeLoginScreens
    EmployeeLoginScreen = 0
    UnlockScreen = 1
    ResourceScheduling = 2

End Enum
