''' <summary>
''' Field-only record holding two names, dob as text, organizationSys and userSys.
''' </summary>
Public Class Subject
    Public lastName As String
    Public firstName As String
    Public dob As String
    Public organizationSys As String
    Public userSys As String
End Class
