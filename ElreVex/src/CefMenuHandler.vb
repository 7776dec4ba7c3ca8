Imports CefSharp

Public Class CefMenuHandler
  Implements IMenuHandler

  Public Function OnBeforeContextMenu(browser As IWebBrowser, parameters As IContextMenuParams) As Boolean Implements IMenuHandler.OnBeforeContextMenu
    ' Returns False for every context menu, ignoring the browser and parameters.
    Return False
  End Function
End Class
