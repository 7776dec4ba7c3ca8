''' <summary>
''' Shared fingerprint state that forms and callers coordinate through. SetActiveForm and SetAction
''' store the current form and enrollment action, and CheckActiveForm and CheckEnrollment read them,
''' so the setters must run first. The shared delegate fields hold the callbacks for authentication,
''' identification and capture. FingerPrintLogin passes a user id to CheckLogin.
''' </summary>
Public Class FPAuthenticationHandlers
    Public Shared ActiveForm As System.Windows.Forms.Form

    Public Shared Sub SetActiveForm(ByRef f As System.Windows.Forms.Form)
        ActiveForm = f
    End Sub

    Public Delegate Sub dlg_UserAuthenticated(succeeded As Boolean)
    Public Delegate Sub dlg_UserIdentified(UserSys As Integer)
    Public Delegate Sub dlg_FingerPrintCaptured()
    ''' <summary>
    ''' The buffer is passed ByRef, so a handler can replace the caller's array.
    ''' </summary>
    Public Delegate Sub dlg_SampleCaptured(ByRef dest() As Byte)

    Public Shared userAuthenticated As dlg_UserAuthenticated
    Public Shared UserIdentified As dlg_UserIdentified
    Public Shared FingerPrintCaptured As dlg_FingerPrintCaptured
    Public Shared SampleCaptured As dlg_SampleCaptured
    Public Shared EnrollmentAction As String = ""

    Public Shared Sub SetAction(action As String)
        EnrollmentAction = action
    End Sub

    ' Identify on a fingerprint login form, enroll on the enrollment form while an action runs.
    Public Shared Function CheckActiveForm() As Boolean
        Return TypeOf ActiveForm Is frmFingerprint OrElse TypeOf ActiveForm Is IFingerprint
    End Function

    Public Shared Function CheckEnrollment() As Boolean
        Return TypeOf ActiveForm Is frmFingerPrintEnrollment AndAlso EnrollmentAction <> ""
    End Function

    Public Shared Function FingerPrintLogin(userSys As Integer) As Boolean
        Return CheckLogin(Nothing, userSys, Nothing)
    End Function
End Class
