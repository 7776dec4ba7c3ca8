' Three choices starting at one; zero, the unset value, names none.
Imports DAEIOBoard

Public Enum GuestPictureExistsOptions
    LoadIfOnFile = 1
    SkipIfOnFile = 2
    RequireEachTime = 3
End Enum
