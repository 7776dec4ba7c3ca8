Partial Class frmAdmin
    Inherits ElreVex.frmBase

    Friend WithEvents Panel7 As System.Windows.Forms.Panel
End Class
