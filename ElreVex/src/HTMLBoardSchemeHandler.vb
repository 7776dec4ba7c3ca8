' Serves files for the board's custom scheme from a BoardResources folder under local application
' data, nested by the application's company and product names. ProcessRequestAsync appends the URL
' path to that folder. IsInsideFolder then checks that the resolved file stays inside it. Only
' then is the file opened as the response stream, with its MIME type taken from the request path.
Imports System.IO
Imports CefSharp
Imports System.Windows.Forms

Public Class HTMLBoardSchemeHandler
    Implements ISchemeHandler

    Private mimeType As String

    Private stream As FileStream

    Public Function ProcessRequestAsync(request As IRequest, response As ISchemeHandlerResponse, callback As OnRequestCompletedHandler) As Boolean Implements ISchemeHandler.ProcessRequestAsync
        Dim u As New Uri(request.Url)
        Dim resourcePath As String = u.AbsolutePath

        Dim baseDir = IO.Path.Combine(System.Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData, Environment.SpecialFolderOption.DoNotVerify),
                                Application.CompanyName, Application.ProductName, "BoardResources")
        ' AbsolutePath keeps its leading slash, so plain concatenation yields baseDir/sub/file.
        Dim rp = baseDir & resourcePath
        If IsInsideFolder(baseDir, rp) AndAlso File.Exists(rp) Then
            response.ResponseStream = File.OpenRead(rp)
            response.MimeType = ResourceHandler.GetMimeType(resourcePath)
            ' Completion is signalled through the delegate's BeginInvoke, so it fires
            ' asynchronously.
            callback.BeginInvoke(AddressOf callback.EndInvoke, Nothing)
            Return True
        End If
        Return False
    End Function

    Private Shared Function IsInsideFolder(baseDir As String, candidate As String) As Boolean
        Try
            ' Ending the base with one separator stops a sibling such as BoardResourcesX from
            ' passing the prefix test.
            Dim fullBase As String = Path.GetFullPath(baseDir).TrimEnd(Path.DirectorySeparatorChar, Path.AltDirectorySeparatorChar) & Path.DirectorySeparatorChar
            Dim fullPath As String = Path.GetFullPath(candidate)
            Return fullPath.StartsWith(fullBase, StringComparison.OrdinalIgnoreCase)
        Catch ex As Exception
            ' A path GetFullPath cannot resolve counts as outside the folder.
            Return False
        End Try
    End Function

End Class
