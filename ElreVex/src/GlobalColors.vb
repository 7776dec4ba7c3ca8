''' <summary>
''' Holds a shared palette of fixed RGB colors as public module fields, including the Disabled
''' variants; because they are fields rather than constants, any code can reassign them at runtime.
''' </summary>
Public Module GlobalColors
    Public Blue As Color = Color.FromArgb(21, 154, 237)
    Public DarkBlue As Color = Color.FromArgb(8, 65, 120)
    Public DarkGray As Color = Color.FromArgb(102, 102, 102)
    Public Green As Color = Color.FromArgb(119, 192, 35)
    Public LightGray As Color = Color.FromArgb(235, 235, 235)
    Public Red As Color = Color.FromArgb(192, 28, 23)
    Public White As Color = Color.FromArgb(255, 255, 255)
    Public YesNoToggleGray As Color = Color.FromArgb(228, 228, 228)
    Public GrayDisabled As Color = Color.FromArgb(205, 205, 205)
    Public BlueDisabled As Color = Color.FromArgb(139, 205, 247)
End Module
