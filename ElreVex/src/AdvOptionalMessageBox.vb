' Shows a modal message dialog with an icon, a header label and a message box, opened through the
' shared ShowDialog and Show helpers or built and then set up through Init. The helpers create a
' form, call Init, which sets the header, caption and image from the icon, and then show it. On
' Load, ResizeForm scales the form and its controls for large primary screens and centres it. OK
' returns DialogResult.OK and Cancel returns Ignore, which callers can check after ShowDialog.
Imports HelperLibrary

Public Class AdvOptionalMessageBox
    Private title_Renamed As String
    ''' <summary>
    ''' Filled in when the form is constructed, then read again in ResizeForm before use.
    ''' </summary>
    Public screenWidth As Integer = Screen.PrimaryScreen.Bounds.Width()
    Public screenHeight As Integer = Screen.PrimaryScreen.Bounds.Height()
    ''' <summary>
    ''' Sets Cursor along with the base flag, so the wait cursor shows at once rather than only when
    ''' the base property takes effect.
    ''' </summary>
    Public Property UseWaitCursor() As Boolean
        Get
            Return MyBase.UseWaitCursor
        End Get
        Set(ByVal value As Boolean)
            MyBase.UseWaitCursor = value
            If value Then
                Me.Cursor = Cursors.WaitCursor
            Else
                Me.Cursor = Cursors.[Default]
            End If
        End Set
    End Property
    Public Property Title() As String
        Get
            Return title_Renamed
        End Get
        Set(ByVal value As String)
            title_Renamed = value
            ' A Nothing title is stored, but the label and caption keep their previous text.
            If title_Renamed IsNot Nothing Then
                lblHeader.Text = title_Renamed
                Me.Text = title_Renamed
            End If
        End Set
    End Property

    Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.pictureBox.Image = HelperLibrary.AdvMessageBox.GetImage(HelperLibrary.AdvMessageBoxIcon.Information)
    End Sub

    Private Sub btnOk_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnOk.Click
        Try
            ' Setting DialogResult closes the form when it is shown modally, and ShowDialog
            ' returns this value.
            Me.DialogResult = DialogResult.OK
        Catch ex As Exception
            Try
                MessageBox.Show(ex.Message)
            Catch
            End Try
        End Try
    End Sub

    Public Shared Function GetImage(ByVal icon As HelperLibrary.AdvMessageBoxIcon) As System.Drawing.Image
        Return HelperLibrary.AdvMessageBox.GetImage(icon)
    End Function

    ''' <summary>
    ''' For the four named icons the Title argument is ignored and a fixed word is used; any other
    ''' icon uses the caller's Title. Only the exception's Message is shown.
    ''' </summary>
    Public Sub Init(ByVal Ex As Exception, ByVal Title As String, ByVal Icon As AdvMessageBoxIcon)
        Me.tbMessage.Text = Ex.Message
        If Icon = AdvMessageBoxIcon.Error_Icon Then
            Me.Title = "Error"
        ElseIf Icon = AdvMessageBoxIcon.Information Then
            Me.Title = "Info"
        ElseIf Icon = AdvMessageBoxIcon.Question Then
            Me.Title = "Question"
        ElseIf Icon = AdvMessageBoxIcon.Warning Then
            Me.Title = "Warning"
        Else
            Me.Title = Title
        End If

        Me.pictureBox.Image = GetImage(Icon)
    End Sub

    Public Sub Init(ByVal Message As String, ByVal Title As String, ByVal Icon As AdvMessageBoxIcon)
        Me.tbMessage.Text = Message
        If Icon = AdvMessageBoxIcon.Error_Icon Then
            Me.Title = "Error"
        ElseIf Icon = AdvMessageBoxIcon.Information Then
            Me.Title = "Info"
        ElseIf Icon = AdvMessageBoxIcon.Question Then
            Me.Title = "Question"
        ElseIf Icon = AdvMessageBoxIcon.Warning Then
            Me.Title = "Warning"
        Else
            Me.Title = Title
        End If

        Me.pictureBox.Image = GetImage(Icon)
    End Sub

    Public Overloads Shared Function ShowDialog(ByVal Message As String, ByVal Title As String, ByVal Icon As AdvMessageBoxIcon) As DialogResult
        Try
            ' Using disposes the form even though Return leaves the block from inside it.
            Using msg As New AdvOptionalMessageBox()
            If Icon = AdvMessageBoxIcon.Error_Icon Then
                msg.Init(Message, "Error", Icon)
            ElseIf Icon = AdvMessageBoxIcon.Information Then
                msg.Init(Message, "Info", Icon)
            ElseIf Icon = AdvMessageBoxIcon.Question Then
                msg.Init(Message, "Question", Icon)
            ElseIf Icon = AdvMessageBoxIcon.Warning Then
                msg.Init(Message, "Warning", Icon)
            Else
                msg.Init(Message, Title, Icon)
            End If
            Return msg.ShowDialog()
            End Using
        Catch ex As Exception
            Try
                MessageBox.Show(ex.Message)
            Catch
            End Try
        End Try
    End Function

    ''' <summary>
    ''' Never returns the user's choice; the named icons override Title exactly as Init does.
    ''' </summary>
    Public Overloads Shared Sub Show(ByVal Message As String, ByVal Title As String, ByVal Icon As AdvMessageBoxIcon)
        Try
            Dim msg As New AdvOptionalMessageBox()
            If Icon = AdvMessageBoxIcon.Error_Icon Then
                msg.Init(Message, "Error", Icon)
            ElseIf Icon = AdvMessageBoxIcon.Information Then
                msg.Init(Message, "Info", Icon)
            ElseIf Icon = AdvMessageBoxIcon.Question Then
                msg.Init(Message, "Question", Icon)
            ElseIf Icon = AdvMessageBoxIcon.Warning Then
                msg.Init(Message, "Warning", Icon)
            Else
                msg.Init(Message, Title, Icon)
            End If
            ' If the modal show throws, it falls back to a modeless Show and then to a plain
            ' MessageBox with the same text and the title Init chose.
            Try
                msg.ShowDialog()
                msg.Dispose()
            Catch
                Try
                    msg.Show()
                Catch
                    MessageBox.Show(Message, msg.Title)
                End Try
            End Try
        Catch ex As Exception
            Try
                MessageBox.Show(ex.Message)
            Catch
            End Try
        End Try
    End Sub

    Public Overloads Shared Sub Show(ByVal Message As String)
        ' Calls the three-argument Show with the Information icon, so the title always becomes
        ' "Info".
        Show(Message, "Info", AdvMessageBoxIcon.Information)
    End Sub

    Public Overloads Shared Sub Show(ByVal Message As String, ByVal Title As String)
        ' With the Information icon, Init replaces the given Title with "Info".
        Show(Message, Title, AdvMessageBoxIcon.Information)
    End Sub

    Private Sub AdvConfirmBox_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            ResizeForm()
        Catch ex As Exception
            Try
                MessageBox.Show(ex.Message)
            Catch
            End Try
        End Try
    End Sub

    ''' <summary>
    ''' Scales only when the ratio is above 1. A 1920x1080 screen is taller than 900, so ratio =
    ''' 1920/1080 ≈ 1.78; a 1600x900 screen gives 1600/900 ≈ 1.78; an 800x600 screen gives ≈ 0.89,
    ''' so nothing is scaled.
    ''' </summary>
    Private Sub ResizeForm()
        screenWidth = Screen.PrimaryScreen.Bounds.Width()
        screenHeight = Screen.PrimaryScreen.Bounds.Height()
        Dim g_ScreenWidthRatio As Double = screenWidth / 900
        If screenHeight > 900 Then
            g_ScreenWidthRatio = screenWidth / screenHeight
        End If
        ' Writes the screen size, ratio and starting form size to Main.Log.
        Main.Log.WriteLine("screenWidth " & screenWidth)
        Main.Log.WriteLine("screenHeight " & screenHeight)
        Main.Log.WriteLine("g_ScreenWidthRatio " & g_ScreenWidthRatio)
        Main.Log.WriteLine("Me.Width " & Me.Width)
        Main.Log.WriteLine("Me.Height " & Me.Height)
        Dim factor As Double = g_ScreenWidthRatio
        If g_ScreenWidthRatio > 1 Then
            Me.Width = Convert.ToInt32((Me.Width * g_ScreenWidthRatio))
            Me.Height = Convert.ToInt32((Me.Height * g_ScreenWidthRatio))
            Me.Font = New System.Drawing.Font(Me.Font.Name, Single.Parse((Me.Font.Size * factor).ToString()), System.Drawing.FontStyle.Regular)

            ' Centres on the primary screen using integer division, e.g. 1920\2 - 600\2 = 660.
            Me.Location = New Point(screenWidth \ 2 - Me.Width \ 2, screenHeight \ 2 - Me.Height \ 2)

            ' The form font has already been multiplied by factor, so this multiplies it again.
            ' For example, 8.25 × 1.78 ≈ 14.7, then ≈ 26, which the cap below cuts to 16.
            Dim ctlFontSize As Single = Single.Parse((Me.Font.Size * factor).ToString())

            ' Scale all controls
            If ctlFontSize > 16 Then
                ctlFontSize = 16
            End If
            For Each ctl As Control In Me.Controls
                ' Scales each top-level control's size and position by the same ratio in both
                ' directions; child controls are scaled by Control.Scale itself.
                ctl.Scale(New SizeF(Single.Parse(g_ScreenWidthRatio.ToString(), Globalization.NumberStyles.AllowDecimalPoint), Single.Parse(g_ScreenWidthRatio.ToString(), Globalization.NumberStyles.AllowDecimalPoint)))
                ctl.Font = New System.Drawing.Font(Me.Font.Name, ctlFontSize, System.Drawing.FontStyle.Regular)
            Next
        End If
        ' Runs whether or not scaling happened, so the header spans the final form width with one
        ' pixel spare on each side.
        lblHeader.Width = Me.Width - 2
        lblHeader.Location = New Point(1, 0)
    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        ' Cancel returns Ignore, not Cancel, so callers checking the ShowDialog result must test
        ' for Ignore.
        Me.DialogResult = DialogResult.Ignore
    End Sub
End Class
