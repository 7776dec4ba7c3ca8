''' <summary>
''' Two choices; an unset value of zero means SkipIfAgreedOnIt.
''' </summary>
Public Enum FileAcceptedOptions
    SkipIfAgreedOnIt = 0
    RequireEachTime = 1
End Enum
