''' <summary>
''' Serves as a background window that stays see-through (white is the transparency key) until
''' SetBackground supplies an image, and closing it ends the application.
''' </summary>
Public Class frmMainBackground

    Public Sub New()
        InitializeComponent()
        ' Double buffering plus user painting keeps the background image from flickering when
        ' redrawn.
        SetStyle(ControlStyles.OptimizedDoubleBuffer Or _
                 ControlStyles.AllPaintingInWmPaint Or _
                 ControlStyles.SupportsTransparentBackColor Or _
                 ControlStyles.UserPaint, True)

    End Sub

    Private Sub frmMainBackground_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try

            Me.TransparencyKey = Color.White
            Me.BackColor = Color.White

            ' Creates the shared Globals on first use, so ResizeFormControls never runs on
            ' Nothing.
            If globalClass Is Nothing Then
                globalClass = New Globals
            End If
            globalClass.ResizeFormControls(Me, 16)

        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub

    Public Sub SetBackground(ImageObject As Image)
        ' The form owns its background image: any previous one is disposed, so callers must not
        ' keep using it.
        If Me.BackgroundImage IsNot Nothing Then
            Me.BackgroundImage.Dispose()
            Me.BackgroundImage = Nothing
        End If

        If Not ImageObject Is Nothing Then
            ' Clearing the key keeps white pixels of the image opaque.
            Me.TransparencyKey = Color.Empty
            Me.BackgroundImage = ImageObject
        Else
            Me.TransparencyKey = Color.White
        End If
    End Sub

    Private Sub frmMainBackground_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        ' Closing this form exits the whole application.
        Application.Exit()
    End Sub

End Class
