''' <summary>
''' Bundles one new instance each of the data access, encryption, functions, user, resource,
''' location, account and load-form classes into public fields, all created in the constructor, so
''' callers can reach every helper through one object.
''' </summary>
Public Class MasterClass

    'to provide common way of calling values
    Public DataAccess As ElreVex.DataAccess
    Public Encryption As ElreVex.Encryption
    Public Functions As ElreVex.Functions
    Public CurrentUser As ElreVex.User
    Public CurrentResource As ElreVex.Resource
    Public Location As ElreVex.Location
    Public Account As Account
    Public LoadForm As ElreVex.LoadForm


    Public Sub New()
        Me.DataAccess = New DataAccess
        Me.Encryption = New Encryption
        Me.Functions = New Functions
        CurrentUser = New User
        CurrentResource = New Resource
        Me.Location = New Location
        Me.Account = New Account
        Me.LoadForm = New LoadForm
    End Sub


End Class
