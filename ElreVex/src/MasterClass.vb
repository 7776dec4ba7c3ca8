''' <summary>
''' Creates one instance each of several helper and context classes, so a single reference carries
''' them all.
''' </summary>
Public Class MasterClass
  Public DataAccess As New DataAccess()
  Public Encryption As New Encryption()
  Public Functions As New Functions()
  Public CurrentUser As New User
  Public CurrentResource As New Resource
  Public Location As New Location
  Public Account As New Account
  Public LoadForm As New LoadForm
End Class
