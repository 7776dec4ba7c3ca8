Partial Class frmAdmin
    Inherits frmBase

    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents optCom2BioScript As System.Windows.Forms.RadioButton
    Friend WithEvents optCom1BioScript As System.Windows.Forms.RadioButton
    Friend WithEvents optComm1None As System.Windows.Forms.RadioButton
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents cobStartupScreen As System.Windows.Forms.ComboBox
End Class
