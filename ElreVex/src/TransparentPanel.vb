' A panel that suppresses its own background: it ORs an extra extended style bit into its creation
' parameters and paints no background.
Imports System.Windows.Forms

Public Class TransparentPanel
  Inherits Panel

  Public Sub New()
    MyBase.New()
  End Sub

  'DOESN'T WORK WITH DESIGNER
  Protected Overrides ReadOnly Property CreateParams As CreateParams
    Get
      Dim cp As CreateParams
      cp = MyBase.CreateParams
      cp.ExStyle = (cp.ExStyle Or 32)
      Return cp
    End Get
  End Property

  Protected Overrides Sub OnPaintBackground(ByVal e As PaintEventArgs)
  End Sub

End Class
