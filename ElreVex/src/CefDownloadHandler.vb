Imports CefSharp

Public Class CefDownloadHandler
  Implements IDownloadHandler
  Public Function OnBeforeDownload(ByVal downloadItem As DownloadItem, ByRef downloadPath As String, ByRef showDialog As Boolean) As Boolean Implements IDownloadHandler.OnBeforeDownload
    ' Proposes only the server's suggested file name, and sets showDialog so the user can choose
    ' where the file is saved.
    downloadPath = downloadItem.SuggestedFileName
    showDialog = True
    Return True
  End Function

  Public Function OnDownloadUpdated(downloadItem As DownloadItem) As Boolean Implements IDownloadHandler.OnDownloadUpdated
    Return False
  End Function
End Class
