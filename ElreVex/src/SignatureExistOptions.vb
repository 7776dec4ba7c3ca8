' Options valued one to three, so a default zero matches none.
Imports DAEIOBoard

Public Enum SignatureExistOptions
    LoadIfOnFile = 1
    SkipIfOnFile = 2
    RequireEachTime = 3
End Enum
