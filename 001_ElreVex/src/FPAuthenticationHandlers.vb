Public Class FPAuthenticationHandlers
    Public Shared ActiveForm As System.Windows.Forms.Form

    Public Shared Sub SetActiveForm(ByRef f As System.Windows.Forms.Form)
        ActiveForm = f
    End Sub
End Class
