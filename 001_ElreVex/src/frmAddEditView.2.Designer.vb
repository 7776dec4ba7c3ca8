Partial Class frmAddEditView
    Inherits System.Windows.Forms.Form

End Class
