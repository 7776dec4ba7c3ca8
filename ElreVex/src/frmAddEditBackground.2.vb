''' <summary>
''' Dialog for editing one background setting held in a DataRow: its image, its original unfaded
''' image, its opacity and whether a default logo is used. The caller assigns BackgroundOption
''' before showing the form, and Load copies the row into the controls. The PictureBox Tag holds the
''' unfaded source image and Image holds a copy rendered at the chosen opacity; every opacity change
''' re-renders from Tag. OK writes Tag, Image, opacity and the logo flag back into the row, while No
''' Image clears them. Replaced images are disposed only when their hash code differs from the image
''' the row currently holds.
''' </summary>
Public Class frmAddEditBackground
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Row with the columns Image, OriginalImage, Opacity and UseDefaultLogo. Load reads it only
    ''' when it is set. OK and No Image write into it.
    ''' </summary>
    Public BackgroundOption As DataRow = Nothing
    Dim filename As String = String.Empty

#Region " Screeen Controls "

    ''' <summary>
    ''' Background slot being edited. It decides whether the default-logo checkbox is shown and
    ''' which default image GetDefaultBackgroundImage returns.
    ''' </summary>
    Dim bk As GlobalMessages.Backgrounds
#End Region

#Region " Public Properties "

    ''' <summary>
    ''' Rendered image stored in the row, or Nothing when no row is set. The dispose checks below
    ''' compare against it so the row's own image is kept alive.
    ''' </summary>
    Public ReadOnly Property BackgroundImageObject() As System.Drawing.Image
        Get
            If BackgroundOption IsNot Nothing Then
                Return TryCast(BackgroundOption("Image"), System.Drawing.Image)
            Else
                Return Nothing
            End If
        End Get
    End Property

    ''' <summary>
    ''' Unfaded source image stored in the row. The dispose checks compare the old Tag image against
    ''' it.
    ''' </summary>
    Public ReadOnly Property BackgroundOriginalImageObject() As System.Drawing.Image
        Get
            If BackgroundOption IsNot Nothing Then
                Return TryCast(BackgroundOption("OriginalImage"), System.Drawing.Image)
            Else
                Return Nothing
            End If
        End Get
    End Property

    ''' <summary>
    ''' Falls back to 100 (fully opaque) when no row is set.
    ''' </summary>
    Public ReadOnly Property BackgroundOpacity() As Int32
        Get
            If BackgroundOption IsNot Nothing Then
                Return Convert.ToInt32(BackgroundOption("Opacity"))
            Else
                Return 100
            End If
        End Get
    End Property

    Public ReadOnly Property UseDefaultLogo() As Boolean
        Get
            If BackgroundOption IsNot Nothing Then
                Return Convert.ToBoolean(BackgroundOption("UseDefaultLogo"))
            Else
                Return False
            End If
        End Get
    End Property
#End Region

    ''' <summary>
    ''' Re-applies the localized button captions each time the form is activated. Failures are only
    ''' logged.
    ''' </summary>
    Private Sub frmAddEditBackgroud_Activated(sender As Object, e As System.EventArgs) Handles Me.Activated
        Try
            cmdCancel.Text = GlobalMessages.GetText(GlobalMessages.ButtonMessages.Cancel)
            cmdOK.Text = GlobalMessages.GetText(GlobalMessages.ButtonMessages.OK)
            cmdNoImage.Text = GlobalMessages.GetText(GlobalMessages.ButtonMessages.NoImage)
            btnBrowse.Text = GlobalMessages.GetText(GlobalMessages.ButtonMessages.Browse)
        Catch ex As Exception
            Main.Log.WriteLine(ex)
        End Try
    End Sub

#Region " Form Initialize Events "
    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
    End Sub
    ''' <summary>
    ''' The caption comes from imageSection. The default-logo option is offered only for the
    ''' LeftBottomLogo and RightBottomLogo slots; for any other slot the checkbox stays hidden and
    ''' its value is never saved as True.
    ''' </summary>
    Public Sub New(ByVal bk As GlobalMessages.Backgrounds, ByVal imageSection As String)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()


        lblBackground.Text = imageSection
        Me.bk = bk
        If bk = GlobalMessages.Backgrounds.LeftBottomLogo OrElse bk = GlobalMessages.Backgrounds.RightBottomLogo Then
            chkUseDefaultLogo.Visible = True
        Else
            chkUseDefaultLogo.Visible = False
        End If
        ' Add any initialization after the InitializeComponent() call.
    End Sub
    Private Sub frmAddEditBackgroud_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            globalClass.ResizeFormControls(Me, 16)
            If Me.BackgroundOption IsNot Nothing Then
                Try

                    ' If the flag is True, setting Checked raises CheckedChanged, which loads the
                    ' slot's default image into the PictureBox. The default-logo branch below
                    ' relies on that image already being shown.
                    chkUseDefaultLogo.Checked = UseDefaultLogo
                    If BackgroundImageObject IsNot Nothing Then

                        ' Both old images are captured first and disposed only after the new ones
                        ' are assigned, so the PictureBox never holds a disposed image.
                        Dim oldTagImage As System.Drawing.Image = TryCast(PictureBoxBackground.Tag, System.Drawing.Image)
                        Dim oldPBImage As System.Drawing.Image = PictureBoxBackground.Image
                        PictureBoxBackground.Tag = BackgroundOriginalImageObject
                        ' The preview is rendered from the original image at the stored opacity,
                        ' not from the row's stored rendering, so the fade is never applied twice.
                        PictureBoxBackground.Image = GlobalMessages.GenerateImageWithOpacity(BackgroundOriginalImageObject, BackgroundOpacity, PictureBoxBackground.Width, PictureBoxBackground.Height, ResizeImageModes.Zoom)
                        If oldPBImage IsNot Nothing AndAlso (BackgroundImageObject Is Nothing OrElse oldPBImage.GetHashCode() <> BackgroundImageObject.GetHashCode()) Then
                            oldPBImage.Dispose()
                        End If
                        If oldTagImage IsNot Nothing AndAlso (BackgroundOriginalImageObject Is Nothing OrElse oldTagImage.GetHashCode() <> BackgroundOriginalImageObject.GetHashCode()) Then
                            oldTagImage.Dispose()
                        End If
                        txtOpacity.Text = BackgroundOpacity.ToString
                        txtOpacity.Enabled = True
                        lblNotAvailable.Visible = False
                        cmdNoImage.Enabled = True
                    Else
                        ' A checked default logo keeps the preview that CheckedChanged already
                        ' loaded. Assigning txtOpacity.Text raises TextChanged when the text
                        ' differs, which redraws that preview at the stored opacity.
                        If chkUseDefaultLogo.Visible AndAlso chkUseDefaultLogo.Checked Then
                            txtOpacity.Text = BackgroundOpacity.ToString
                            txtOpacity.Enabled = True
                            lblNotAvailable.Visible = False
                            cmdNoImage.Enabled = False
                        Else
                            ' No image and no default logo: the preview is hidden and the label is
                            ' shown. The opacity box is disabled because TextChanged only redraws
                            ' while the preview is visible.
                            txtOpacity.Text = BackgroundOpacity.ToString
                            lblNotAvailable.Visible = True
                            txtOpacity.Enabled = False
                            cmdNoImage.Enabled = False
                            PictureBoxBackground.Visible = False
                        End If
                    End If
                Catch ex As Exception
                    ' Errors while filling the controls are shown to the user. Errors outside this
                    ' block are only logged.
                    AdvMessageBox.Show(New Exception("Errors occured, see Details", ex))
                End Try

            End If
        Catch ex As Exception
            Main.Log.WriteLine(ex)
        End Try
    End Sub
#End Region

#Region " Save/Close Form "
    ''' <summary>
    ''' Validates the opacity, then copies the preview state into the row and closes with OK. When
    ''' the text is not an integer, the form stays open with focus on the opacity box.
    ''' </summary>
    Private Sub cmdOK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdOK.Click
        Try
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
            Try

                Dim opacity As Integer = 100

                ' A blank box counts as full opacity.
                If txtOpacity.Text.Trim.Length = 0 Then
                    txtOpacity.Text = "100"
                End If
                ' Out-of-range values are clamped and echoed back into the box. For example, "250"
                ' becomes 100 and "-5" becomes 0. Changing the text redraws the preview through
                ' TextChanged.
                If Int32.TryParse(txtOpacity.Text.Trim, opacity) Then
                    If opacity < 0 Then
                        opacity = 0
                        txtOpacity.Text = "0"
                    ElseIf opacity > 100 Then
                        opacity = 100
                        txtOpacity.Text = "100"
                    End If
                Else
                    AdvMessageBox.Show("Enter valid Opacity, it should be integer value between 0 to 100", "Error", AdvMessageBoxIcon.Error)
                    System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
                    txtOpacity.Focus()
                    Exit Sub
                End If

                ' The row now refers to the current Tag and Image objects. From this point the
                ' hash-code checks elsewhere treat them as the row's images and do not dispose
                ' them.
                BackgroundOption("OriginalImage") = TryCast(PictureBoxBackground.Tag, System.Drawing.Image)
                BackgroundOption("Image") = PictureBoxBackground.Image
                BackgroundOption("Opacity") = opacity
                ' Saved as True only when the checkbox is visible, so slots without a logo option
                ' always store False.
                BackgroundOption("UseDefaultLogo") = (chkUseDefaultLogo.Visible AndAlso chkUseDefaultLogo.Checked)

                DialogResult = System.Windows.Forms.DialogResult.OK

            Finally
                ' Restores the cursor on every exit path, including the early exit for an invalid
                ' opacity.
                System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
            End Try
        Catch ex As Exception
            AdvMessageBox.Show(New Exception("Failed to save question data", ex), "Error", AdvMessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Clears the preview and releases its images, except the ones the row still refers to. The row
    ''' is left unchanged.
    ''' </summary>
    Private Sub cmdCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        Try
            DialogResult = System.Windows.Forms.DialogResult.Cancel
            Dim oldTagImage As System.Drawing.Image = TryCast(PictureBoxBackground.Tag, System.Drawing.Image)
            Dim oldPBImage As System.Drawing.Image = PictureBoxBackground.Image
            PictureBoxBackground.Tag = Nothing
            PictureBoxBackground.Image = Nothing
            If oldPBImage IsNot Nothing AndAlso (BackgroundImageObject Is Nothing OrElse oldPBImage.GetHashCode() <> BackgroundImageObject.GetHashCode()) Then
                oldPBImage.Dispose()
            End If
            If oldTagImage IsNot Nothing AndAlso (BackgroundOriginalImageObject Is Nothing OrElse oldTagImage.GetHashCode() <> BackgroundOriginalImageObject.GetHashCode()) Then
                oldTagImage.Dispose()
            End If
        Catch ex As Exception
            Main.Log.WriteLine(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Resets the row to having no image at full opacity without a default logo. It returns OK, so
    ''' the caller receives the cleared values.
    ''' </summary>
    Private Sub cmdNoImage_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdNoImage.Click
        Try
            BackgroundOption("OriginalImage") = Nothing
            BackgroundOption("Image") = Nothing
            BackgroundOption("Opacity") = 100
            BackgroundOption("UseDefaultLogo") = False
            DialogResult = System.Windows.Forms.DialogResult.OK
        Catch ex As Exception
            Main.Log.WriteLine(ex)
        End Try
    End Sub

#End Region

#Region "Txtbox Mouse Click event to display keyboard"

    ''' <summary>
    ''' Opens the on-screen keyboard for the opacity box only when no keyboard form exists yet, so
    ''' repeated clicks do not stack keyboards.
    ''' </summary>
    Private Sub txtDescription_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles txtOpacity.MouseClick
        Try
            If KeyboardForm Is Nothing Then
                KeyboardForm = New frmKeyBoard
                KeyboardForm.ShowKeyboard(sender, txtOpacity.MaxLength, False, False, HelperLibrary.Keyboard.KeyboardControl.KeyboardTypes.Normal, GlobalMessages.Backgrounds.None)
            End If
        Catch ex As Exception
            Main.Log.WriteLine(ex)
        End Try
    End Sub

#End Region
    ''' <summary>
    ''' Lets the user pick an image file, shrinks it to fit the primary screen if needed, and shows
    ''' it as the new preview at the current opacity.
    ''' </summary>
    Private Sub btnBrowse_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBrowse.Click
        Try
            Dim imageFileDialog As New OpenFileDialog()

            ' The filter gets one entry per installed GDI+ encoder plus a final entry that
            ' combines all of their extensions.
            Dim dr() As System.Drawing.Imaging.ImageCodecInfo = System.Drawing.Imaging.ImageCodecInfo.GetImageEncoders()
            Dim delimeter As String = String.Empty
            Dim AllExt As String = String.Empty
            ' cnt starts at 1 and is incremented once per encoder. With N encoders it ends at N+1,
            ' which is the 1-based index of the combined "Image Files" entry added after the loop,
            ' so that entry is preselected.
            Dim cnt As Int32 = 1
            imageFileDialog.Filter = ""
            For Each Image As System.Drawing.Imaging.ImageCodecInfo In dr
                ' Drops the first eight characters and renames "Codec" to "Files". For a codec
                ' name such as "Built-in PNG Codec", this gives "PNG Files".
                Dim codecName As String = Image.CodecName.Substring(8).Replace("Codec", "Files").Trim()
                imageFileDialog.Filter = String.Format("{0}{1}{2} ({3})|{3}", imageFileDialog.Filter, delimeter, codecName, Image.FilenameExtension)
                delimeter = "|"
                If String.IsNullOrEmpty(AllExt) Then
                    AllExt = Image.FilenameExtension
                Else
                    AllExt = AllExt + ";" + Image.FilenameExtension
                End If
                cnt = cnt + 1
            Next Image
            ' Add All Image Files Format
            imageFileDialog.Filter = String.Format("{0}{1}{2} ({3})|{3}", imageFileDialog.Filter, delimeter, "Image Files", AllExt)
            imageFileDialog.FilterIndex = cnt
            imageFileDialog.RestoreDirectory = True
            If imageFileDialog.ShowDialog() = DialogResult.OK Then
                Try
                    Dim opacity As Integer = 100
                    ' Int32.TryParse writes 0 to opacity when parsing fails, so unparsable text
                    ' renders at opacity 0, not 100.
                    Int32.TryParse(txtOpacity.Text, opacity)
                    If opacity < 0 Then
                        opacity = 0
                    ElseIf opacity > 100 Then
                        opacity = 100
                    End If

                    Dim oImage As System.Drawing.Image = Globals.LoadImageAndReleaseHandle(imageFileDialog.FileName)

                    If oImage IsNot Nothing Then
                        Dim oldImage As System.Drawing.Image
                        ' An image larger than the primary screen in either dimension is replaced
                        ' by a zoom-resized copy that fits the screen, and the full-size image is
                        ' disposed at once.
                        If oImage.Width > Screen.PrimaryScreen.Bounds.Width OrElse oImage.Height > Screen.PrimaryScreen.Bounds.Height Then
                            oldImage = oImage
                            oImage = Globals.ResizeImage(oImage, ResizeImageModes.Zoom, Screen.PrimaryScreen.Bounds.Width, Screen.PrimaryScreen.Bounds.Height)
                            oldImage.Dispose()
                            oldImage = Nothing
                        End If
                    End If

                    'Display the image in the PictureBox
                    Dim oldPBImage As System.Drawing.Image = PictureBoxBackground.Image

                    Dim oldTagImage As System.Drawing.Image = TryCast(PictureBoxBackground.Tag, System.Drawing.Image)
                    ' Unchecking first matters. If the box was checked, CheckedChanged clears and
                    ' hides the PictureBox, so the new Tag, Image and Visible state must be
                    ' assigned after it.
                    chkUseDefaultLogo.Checked = False
                    PictureBoxBackground.Tag = oImage
                    PictureBoxBackground.Image = GlobalMessages.GenerateImageWithOpacity(oImage, opacity, PictureBoxBackground.Width, PictureBoxBackground.Height, ResizeImageModes.Zoom)
                    lblNotAvailable.Visible = False
                    PictureBoxBackground.Visible = True
                    filename = imageFileDialog.FileName
                    cmdNoImage.Enabled = True
                    txtOpacity.Enabled = True
                    ' Replaced images are released unless the row still refers to them, which
                    ' keeps Cancel able to leave the row untouched.
                    If oldPBImage IsNot Nothing Then
                        If BackgroundImageObject Is Nothing OrElse oldPBImage.GetHashCode() <> BackgroundImageObject.GetHashCode() Then
                            oldPBImage.Dispose()
                            oldPBImage = Nothing
                        End If
                    End If
                    If oldTagImage IsNot Nothing Then
                        If BackgroundOriginalImageObject Is Nothing OrElse oldTagImage.GetHashCode() <> BackgroundOriginalImageObject.GetHashCode() Then
                            oldTagImage.Dispose()
                            oldTagImage = Nothing
                        End If
                    End If
                Catch ex As Exception
                    ' Load or render failures for the chosen file are reported with the exception
                    ' message, and the previous preview stays.
                    MessageBox.Show("Cannot read file from disk. Original error: " & ex.Message)
                End Try
            End If

        Catch ex As Exception
            Main.Log.WriteLine(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Redraws the preview whenever the opacity text changes, but only while a visible preview
    ''' exists. When the preview is hidden or empty, there is nothing to render.
    ''' </summary>
    Private Sub txtOpacity_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtOpacity.TextChanged
        Try
            If PictureBoxBackground.Visible AndAlso lblNotAvailable.Visible = False AndAlso PictureBoxBackground.Image IsNot Nothing Then
                Dim opacity As Integer = 100
                ' As in Browse, unparsable text such as a partly typed value parses to 0. The
                ' result is clamped to 0..100.
                Int32.TryParse(txtOpacity.Text, opacity)
                If opacity < 0 Then
                    opacity = 0
                ElseIf opacity > 100 Then
                    opacity = 100
                End If
                Dim oldImage As System.Drawing.Image = PictureBoxBackground.Image
                ' Rendering always starts from the unfaded Tag image, so repeated edits do not
                ' compound the fade. For example, 50 followed by 80 shows the source at 80.
                PictureBoxBackground.Image = GlobalMessages.GenerateImageWithOpacity(TryCast(PictureBoxBackground.Tag, System.Drawing.Image), opacity, PictureBoxBackground.Width, PictureBoxBackground.Height, ResizeImageModes.Zoom)

                ' The previous rendering is disposed unless it is the row's stored image.
                If oldImage IsNot Nothing Then
                    If BackgroundImageObject Is Nothing OrElse oldImage.GetHashCode() <> BackgroundImageObject.GetHashCode() Then
                        oldImage.Dispose()
                        oldImage = Nothing
                    End If
                End If
            End If
        Catch ex As Exception
            Main.Log.WriteLine(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Checking the box shows the slot's default image as the preview at the current opacity.
    ''' Unchecking it clears and hides the preview and disables the opacity box.
    ''' </summary>
    Private Sub chkUseDefaultLogo_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkUseDefaultLogo.CheckedChanged
        Try
            Dim opacity As Integer = 100
            If chkUseDefaultLogo.Checked Then
                PictureBoxBackground.Visible = True
                lblNotAvailable.Visible = False
                Int32.TryParse(txtOpacity.Text, opacity)
                If opacity < 0 Then
                    opacity = 0
                ElseIf opacity > 100 Then
                    opacity = 100
                End If

                ' The current Tag and Image are released before being replaced, except when they
                ' belong to the row.
                Dim oldTagImage As System.Drawing.Image = TryCast(PictureBoxBackground.Tag, System.Drawing.Image)
                If oldTagImage IsNot Nothing Then
                    If BackgroundOriginalImageObject Is Nothing OrElse oldTagImage.GetHashCode() <> BackgroundOriginalImageObject.GetHashCode() Then
                        oldTagImage.Dispose()
                        oldTagImage = Nothing
                    End If
                End If

                oldTagImage = PictureBoxBackground.Image
                If oldTagImage IsNot Nothing Then
                    If BackgroundImageObject Is Nothing OrElse oldTagImage.GetHashCode() <> BackgroundImageObject.GetHashCode() Then
                        oldTagImage.Dispose()
                        oldTagImage = Nothing
                    End If
                End If
                ' The default image for the slot becomes the new unfaded source, and the preview
                ' is rendered from it.
                Dim oImage As System.Drawing.Image = GlobalMessages.GetDefaultBackgroundImage(bk, True)
                PictureBoxBackground.Tag = oImage
                PictureBoxBackground.Image = GlobalMessages.GenerateImageWithOpacity(oImage, opacity, PictureBoxBackground.Width, PictureBoxBackground.Height, ResizeImageModes.Zoom)
                txtOpacity.Enabled = True
            Else
                ' Same release rules as the checked branch, before the preview is emptied.
                Dim oldTagImage As System.Drawing.Image = TryCast(PictureBoxBackground.Tag, System.Drawing.Image)
                If oldTagImage IsNot Nothing Then
                    If BackgroundOriginalImageObject Is Nothing OrElse oldTagImage.GetHashCode() <> BackgroundOriginalImageObject.GetHashCode() Then
                        oldTagImage.Dispose()
                        oldTagImage = Nothing
                    End If
                End If

                oldTagImage = PictureBoxBackground.Image
                If oldTagImage IsNot Nothing Then
                    If BackgroundImageObject Is Nothing OrElse oldTagImage.GetHashCode() <> BackgroundImageObject.GetHashCode() Then
                        oldTagImage.Dispose()
                        oldTagImage = Nothing
                    End If
                End If
                PictureBoxBackground.Tag = Nothing
                PictureBoxBackground.Image = Nothing
                PictureBoxBackground.Visible = False
                lblNotAvailable.Visible = True
                txtOpacity.Enabled = False
            End If
        Catch ex As Exception
            Main.Log.WriteLine(ex)
        End Try
    End Sub
End Class
