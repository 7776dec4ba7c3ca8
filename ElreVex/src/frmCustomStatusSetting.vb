''' <summary>
''' The custom status setting screen. Nothing opens it: Main keeps a field of it and closes it with
''' the other screens.
''' </summary>
Public Class frmCustomStatusSetting
    Inherits Form
End Class
