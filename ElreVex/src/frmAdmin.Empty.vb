Imports System.Data.SqlClient
Imports System.Net.Mail
Imports AForge.Video.DirectShow
Imports CefSharp
Imports DAEIOBoard
Imports DevExpress.XtraEditors.Filtering
Imports HelperLibrary
Imports RelayFormApp.SharedClass

Partial Public Class frmAdmin
    Inherits frmBase

End Class
