''' <summary>
''' Three resize modes; zero, the unset value, selects Original.
''' </summary>
Public Enum ResizeImageModes
    Original = 0
    Zoom = 1
    Stretch = 2
End Enum
