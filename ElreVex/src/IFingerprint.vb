''' <summary>
''' Wires three callbacks in FPAuthenticationHandlers to this instance and moves each callback onto
''' the thread that InvokeRequired checks against, before running an overridable action.
''' AssignEvents points userAuthenticated, UserIdentified and FingerPrintCaptured at the matching
''' public methods and sets SampleCaptured to Nothing; any exception raised while doing so is
''' swallowed. When InvokeRequired is true, each public handler queues its Action method through
''' BeginInvoke, so that method runs later and asynchronously; otherwise it calls the method
''' directly. UserIdentified passes UserSys on unchanged, including -1. The Action methods are empty
''' here, so subclasses override them to react.
''' </summary>
Public Class IFingerprint
    Public Delegate Sub dlg_UserIdentified(ByVal UserSys As Integer)
    Public Delegate Sub dlg_UserAuthenticated(ByVal succeeded As Boolean)
    Public Delegate Sub dlg_FingerPrintCaptured()
    Public Sub AssignEvents()
        Try
            FPAuthenticationHandlers.userAuthenticated = AddressOf UserAuthenticated
            FPAuthenticationHandlers.UserIdentified = AddressOf UserIdentified
            FPAuthenticationHandlers.FingerPrintCaptured = AddressOf FingerPrintCaptured
            FPAuthenticationHandlers.SampleCaptured = Nothing
        Catch ex As Exception

        End Try
    End Sub
    Public Sub UserAuthenticated(ByVal succeeded As Boolean)
        If InvokeRequired Then
            Dim d As New dlg_UserAuthenticated(AddressOf UserAuthenticatedAction)
            Me.BeginInvoke(d, succeeded)
        Else
            UserAuthenticatedAction(succeeded)
        End If
    End Sub


    Public Sub UserIdentified(ByVal UserSys As Integer)
        Dim succeeded = Not (UserSys = -1)
        If InvokeRequired Then
            Dim d As New dlg_UserIdentified(AddressOf UserIdentifiedAction)
            Me.BeginInvoke(d, UserSys)
        Else
            UserIdentifiedAction(UserSys)
        End If
    End Sub

    Public Sub FingerPrintCaptured()
        If InvokeRequired Then
            Dim d As New dlg_FingerPrintCaptured(AddressOf FingerPrintCapturedAction)
            Me.BeginInvoke(d)
        Else
            FingerPrintCapturedAction()
        End If
    End Sub

    Public Overridable Sub UserAuthenticatedAction(ByVal Succeded As Boolean)

    End Sub

    Public Overridable Sub FingerPrintCapturedAction()

    End Sub

    Public Overridable Sub UserIdentifiedAction(ByVal userSys As Integer)

    End Sub
End Class
