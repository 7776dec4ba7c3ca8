' Each Create call returns a new HTMLBoardSchemeHandler for the scheme named by SchemeName.
Imports CefSharp

Public Class HTMLBoardSchemeHandlerFactory
    Implements ISchemeHandlerFactory

    Public Const SchemeName As String = "eioboard"

    Public Function Create() As ISchemeHandler Implements ISchemeHandlerFactory.Create
        Return New HTMLBoardSchemeHandler
    End Function
End Class
