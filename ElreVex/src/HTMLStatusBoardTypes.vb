''' <summary>
''' Two board kinds from one; zero, the unset value, names neither.
''' </summary>
Public Enum HTMLStatusBoardTypes
    Users = 1
    Resources = 2
End Enum
