''' <summary>
''' Names the ComOption a queued user ID came with; 5 is the face scanner.
''' </summary>
Public Class ComPortHelper
    Public Enum ComPortOptions
        FaceScannerLogin = 5
    End Enum
End Class
