Partial Class frmAdmin
    Inherits ElreVex.frmBase

    Friend WithEvents cboFingerprintBaud As ComboBox
    Friend WithEvents lblBaud As Label
    Friend WithEvents lblEnablePrinting As Label
    Friend WithEvents lblPrintPreview As Label
End Class
