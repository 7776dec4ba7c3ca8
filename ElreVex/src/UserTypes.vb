''' <summary>
''' Codes 2 and 3, matching the guest and patient values noted on User.UserTypeSys.
''' </summary>
Public Enum UserTypes
    Guest = 2
    Patient = 3
End Enum
