Partial Class frmAdmin
    Inherits ElreVex.frmBase

    Friend WithEvents lblClosePrintPreview As Label
    Friend WithEvents Label2 As Label
    Friend WithEvents txtGuestQuestionTimeout As TextBox
End Class
