''' <summary>
''' Base form for fingerprint screens. AssignEvents points the shared authentication callbacks at
''' this instance. Each callback may arrive off the UI thread, so it is marshalled with BeginInvoke
''' onto the form's thread before it calls an overridable Action method. The Action methods are
''' empty here, so derived forms decide what authentication, identification and capture do on
''' screen.
''' </summary>
Public Class frmFingerprint
    Public Sub AssignEvents()
        Try
            FPAuthenticationHandlers.userAuthenticated = New FPAuthenticationHandlers.dlg_UserAuthenticated(AddressOf UserAuthenticated)
            FPAuthenticationHandlers.UserIdentified = New FPAuthenticationHandlers.dlg_UserIdentified(AddressOf UserIdentified)
            FPAuthenticationHandlers.FingerPrintCaptured = New FPAuthenticationHandlers.dlg_FingerPrintCaptured(AddressOf FingerPrintCaptured)
            ' Clearing SampleCaptured means an enrollment sample reaches no callback until some
            ' other code assigns it again.
            FPAuthenticationHandlers.SampleCaptured = Nothing
        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub

    Public Sub UserAuthenticated(succeeded As Boolean)
        Try
            If Me.InvokeRequired Then
                Dim d As New dlg_UserAuthenticated(AddressOf UserAuthenticatedAction)
                ' BeginInvoke queues the call and returns at once, so the capture thread does not
                ' wait for the UI; the argument travels in the object array.
                Me.BeginInvoke(d, New Object() {succeeded})
            Else
                UserAuthenticatedAction(succeeded)
            End If
        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub

    Public Sub UserIdentified(UserSys As Integer)
        Try
            If Me.InvokeRequired Then
                Dim d As New dlg_UserIdentified(AddressOf UserIdentifiedAction)
                Me.BeginInvoke(d, New Object() {UserSys})
            Else
                UserIdentifiedAction(UserSys)
            End If
        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub

    Public Sub FingerPrintCaptured()
        Try
            If Me.InvokeRequired Then
                Dim d As New dlg_FingerPrintCaptured(AddressOf FingerPrintCapturedAction)
                ' Nothing is passed as the argument array because this delegate takes no
                ' parameters.
                Me.BeginInvoke(d, Nothing)
            Else
                FingerPrintCapturedAction()
            End If
        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub

    ''' <summary>
    ''' These delegate types exist for BeginInvoke and match the signatures of the Action methods.
    ''' </summary>
    Public Delegate Sub dlg_UserAuthenticated(succeeded As Boolean)
    Public Delegate Sub dlg_UserIdentified(UserSys As Integer)
    Public Delegate Sub dlg_FingerPrintCaptured()

    Public Overridable Sub UserAuthenticatedAction(Succeeded As Boolean)
    End Sub

    Public Overridable Sub FingerPrintCapturedAction()
    End Sub

    Public Overridable Sub UserIdentifiedAction(userSys As Integer)
    End Sub

End Class
