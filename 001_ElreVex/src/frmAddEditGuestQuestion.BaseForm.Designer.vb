Partial Class frmAddEditGuestQuestion
    Inherits System.Windows.Forms.Form

End Class
