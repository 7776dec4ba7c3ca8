' Declares nested types for the main screen: an enum that tells an identification receive mode
' from an enrollment one, and delegate signatures that take a user ID, a port name with an option
' number, a flag for closing the employee login form, or a click handler's sender and event
' arguments.
Partial Public Class frmMainScreen
    Inherits frmBase
    Implements DAEIOBoard.TrayServiceReference.IEBServiceCallback
    Implements IHandleService


    Public Enum COMReceivedMode
        Identification
        Enrollment
    End Enum


    Public Delegate Sub UserIDCapturedFromCom(ByVal UserID As String)
    Public Delegate Sub myDelegate()
    Public Delegate Sub closeAllDelegate(ByVal closeEmployeeLoginForm As Boolean)
    Public Delegate Sub AssignCardDelegate(ByVal strUserID As String,
                                           ByVal portName As String, ByVal g_ComOption As Integer)
    Public Delegate Sub RequestPINForLoginDelegate(ByVal userID As String)

    Public Delegate Sub cmdEmployeeLoginDelegate(ByVal sender As Object, ByVal e As System.EventArgs)


End Class
