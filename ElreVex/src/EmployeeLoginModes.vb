' Employee login modes; Default is zero, the value of any unset variable.
Imports DAEIOBoard

Public Enum EmployeeLoginModes
    [Default] = 0
    UserIDAndPIN = 1
    UsernameAndPassword = 2
End Enum
