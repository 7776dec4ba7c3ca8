' Lets the user pick, preview and set the opacity of one background image, and edits a DataRow
' that the caller supplies through BackgroundOption. The picture box holds two images. Its Tag
' holds the unaltered source, and its Image holds a rendering of that source at the current
' opacity, so each change of opacity, file or default-logo choice rebuilds the preview from Tag.
' Load copies the row into the controls, and the browse, opacity and default-logo handlers change
' the image pair. OK and No Image write back to the row and close with DialogResult.OK, while
' Cancel leaves the row untouched. When either image is replaced, the old one is disposed unless
' its hash code matches the image the row still stores, because the row's images belong to the
' caller.
Imports System.Drawing.Imaging
Imports HelperLibrary


Public Class frmAddEditBackground
    ''' <summary>
    ''' The caller must set this before the form is shown. Load skips all population while it is
    ''' Nothing. OK and No Image write straight into its Image, OriginalImage, Opacity and
    ''' UseDefaultLogo columns, so a Nothing row there raises an exception that their handlers
    ''' catch.
    ''' </summary>
    Public BackgroundOption As DataRow = Nothing
    Dim filename As String = String.Empty
    ''' <summary>
    ''' Identifies which background is being edited. It decides whether the default-logo checkbox is
    ''' offered and which default image that checkbox loads. The parameterless constructor leaves it
    ''' at the enum's default value.
    ''' </summary>
    Dim bk As GlobalMessages.Backgrounds

    ''' <summary>
    ''' Returns the stored preview from the row. It returns Nothing when there is no row or when the
    ''' column holds something that is not an Image. The disposal checks compare against it so that
    ''' the caller's image is never released.
    ''' </summary>
    Public ReadOnly Property BackgroundImageObject() As Image
        Get
            If Not BackgroundOption Is Nothing Then
                Return TryCast(BackgroundOption("Image"), Image)
            Else
                Return Nothing
            End If
        End Get
    End Property
    Public ReadOnly Property BackgroundOriginalImageObject() As Image
        Get
            If Not BackgroundOption Is Nothing Then
                Return TryCast(BackgroundOption("OriginalImage"), Image)
            Else
                Return Nothing
            End If
        End Get
    End Property
    ''' <summary>
    ''' Defaults to 100 when there is no row. A DBNull in the Opacity column makes Convert.ToInt32
    ''' throw, and Load's inner handler reports that.
    ''' </summary>
    Public ReadOnly Property BackgroundOpacity() As Integer
        Get
            If Not BackgroundOption Is Nothing Then
                Return Convert.ToInt32(BackgroundOption("Opacity"))
            Else
                Return 100
            End If
        End Get
    End Property
    ''' <summary>
    ''' Follows the same pattern as BackgroundOpacity and returns False when there is no row.
    ''' </summary>
    Public ReadOnly Property UseDefaultLogo As Boolean
        Get
            If Not BackgroundOption Is Nothing Then
                Return Convert.ToBoolean(BackgroundOption("UseDefaultLogo"))
            Else
                Return False
            End If
        End Get
    End Property
    ''' <summary>
    ''' Runs on every activation, so the button captions are refreshed from GlobalMessages each time
    ''' the form regains focus, not only once.
    ''' </summary>
    Private Sub frmAddEditBackgroud_Activated(sender As Object, e As EventArgs) Handles Me.Activated
        Try
            cmdCancel.Text = GlobalMessages.GetText(GlobalMessages.ButtonMessages.Cancel)
            cmdOK.Text = GlobalMessages.GetText(GlobalMessages.ButtonMessages.OK)
            cmdNoImage.Text = GlobalMessages.GetText(GlobalMessages.ButtonMessages.NoImage)
            btnBrowse.Text = GlobalMessages.GetText(GlobalMessages.ButtonMessages.Browse)
        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub

    Public Sub New()
        InitializeComponent()
    End Sub
    ''' <summary>
    ''' Used when editing a known background. imageSection becomes the caption. The default-logo
    ''' checkbox appears only for the two bottom-logo backgrounds, so UseDefaultLogo can only be
    ''' saved as True for those.
    ''' </summary>
    Public Sub New(ByVal bk As GlobalMessages.Backgrounds, ByVal imageSection As String)
        InitializeComponent()

        Me.SetStyle(ControlStyles.UserPaint Or ControlStyles.AllPaintingInWmPaint Or ControlStyles.SupportsTransparentBackColor Or ControlStyles.OptimizedDoubleBuffer, True)
        lblBackground.Text = imageSection
        Me.bk = bk
        If bk = GlobalMessages.Backgrounds.LeftBottomLogo OrElse bk = GlobalMessages.Backgrounds.RightBottomLogo Then
            chkUseDefaultLogo.Visible = True
        Else
            chkUseDefaultLogo.Visible = False
        End If
    End Sub

    Private Sub frmAddEditBackgroud_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            globalClass.SetControlsTransparent(Me)
            globalClass.ResizeFormControls(Me, 16.0F)

            If BackgroundOption IsNot Nothing Then
                Try
                    ' Assigning Checked fires chkUseDefaultLogo_CheckedChanged only when the value
                    ' actually changes. For a True value, that handler loads the default logo into
                    ' the picture box before the branches below decide whether a stored image
                    ' replaces it.
                    chkUseDefaultLogo.Checked = UseDefaultLogo
                    If Not BackgroundImageObject Is Nothing Then
                        ' The stored original, not the stored preview, is the source for
                        ' re-rendering.
                        ' The default logo and its preview, made by the CheckedChanged handler
                        ' above, are released when replaced here.
                        Dim oldTagImage As Image = TryCast(PictureBoxBackground.Tag, Image)
                        Dim oldPBImage As Image = PictureBoxBackground.Image
                        PictureBoxBackground.Tag = BackgroundOriginalImageObject
                        PictureBoxBackground.Image = GlobalMessages.GenerateImageWithOpacity(BackgroundOriginalImageObject, BackgroundOpacity, PictureBoxBackground.Width, PictureBoxBackground.Height, ResizeImageModes.Zoom)
                        ' If the box's previous preview is the same object the row stores, the
                        ' hash codes match and the preview is kept, because the row still needs
                        ' it.
                        If oldPBImage IsNot Nothing AndAlso (BackgroundImageObject Is Nothing OrElse oldPBImage.GetHashCode <> BackgroundImageObject.GetHashCode) Then
                            oldPBImage.Dispose()
                        End If
                        If oldTagImage IsNot Nothing AndAlso (BackgroundOriginalImageObject Is Nothing OrElse oldTagImage.GetHashCode <> BackgroundOriginalImageObject.GetHashCode) Then
                            oldTagImage.Dispose()
                        End If

                        txtOpacity.Text = BackgroundOpacity.ToString
                        txtOpacity.Enabled = True
                        lblNotAvailable.Visible = False
                        cmdNoImage.Enabled = True
                    Else
                        ' With no stored image but the default logo chosen, the preview set by
                        ' CheckedChanged stays and opacity remains editable. No Image is disabled
                        ' because there is no custom image to clear.
                        If chkUseDefaultLogo.Visible AndAlso chkUseDefaultLogo.Checked Then
                            txtOpacity.Text = BackgroundOpacity.ToString
                            txtOpacity.Enabled = True
                            lblNotAvailable.Visible = False
                            cmdNoImage.Enabled = False
                            PictureBoxBackground.Visible = True
                        Else
                            ' With no image at all, the not-available label is shown and opacity
                            ' is locked, though its saved value is still displayed.
                            txtOpacity.Text = BackgroundOpacity.ToString
                            lblNotAvailable.Visible = True
                            txtOpacity.Enabled = False
                            cmdNoImage.Enabled = False
                            PictureBoxBackground.Visible = True
                        End If

                    End If
                Catch ex As Exception
                    AdvMessageBox.Show(New Exception("Errors occurred, see Details", ex))
                End Try


            End If
        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub


#Region ""

    Private Sub cmdOK_Click(sender As Object, e As EventArgs) Handles cmdOK.Click
        Try
            Cursor.Current = Cursors.WaitCursor
            Try

                Dim Opacity As Integer = 100
                ' An empty box is treated as 100. Rewriting txtOpacity.Text here and in the clamps
                ' below raises TextChanged, which re-renders the preview, so the Image stored at
                ' the end matches the Opacity stored with it. For example, "150" becomes 100, and
                ' the preview is rebuilt at 100 before it is saved.
                If txtOpacity.Text.Trim.Length = 0 Then
                    txtOpacity.Text = "100"
                End If
                If Integer.TryParse(txtOpacity.Text.Trim, Opacity) Then
                    If Opacity < 0 Then
                        Opacity = 0
                        txtOpacity.Text = "0"
                    ElseIf Opacity > 100 Then
                        Opacity = 100
                        txtOpacity.Text = "100"
                    End If
                Else
                    ' Non-numeric text such as "7a" stops the save and leaves the form open with
                    ' the row unchanged.
                    AdvMessageBox.Show("Enter valid Opacity, it should be integer value between 0 to 100", "Error", AdvMessageBoxIcon.Error)
                    Cursor.Current = Cursors.Default
                    txtOpacity.Focus()
                    Exit Sub
                End If


                ' Tag and Image are handed to the row as they are, so ownership of both passes to
                ' the caller. The disposal checks elsewhere then spare them because they match the
                ' row's stored images.
                BackgroundOption("OriginalImage") = TryCast(PictureBoxBackground.Tag, Image)
                BackgroundOption("Image") = PictureBoxBackground.Image
                BackgroundOption("Opacity") = Opacity
                ' Saved as True only when the checkbox is both offered and ticked.
                BackgroundOption("UseDefaultLogo") = chkUseDefaultLogo.Visible AndAlso chkUseDefaultLogo.Checked
                DialogResult = Windows.Forms.DialogResult.OK

            Finally
                Cursor.Current = Cursors.Default
            End Try
        Catch ex As Exception
            AdvMessageBox.Show(New Exception("Failed to save question data", ex), "Error", AdvMessageBoxIcon.Error)
        End Try
    End Sub
#End Region

    Private Sub cmdCancel_Click(sender As Object, e As EventArgs) Handles cmdCancel.Click
        Try
            DialogResult = Windows.Forms.DialogResult.Cancel
            ' The images made while editing are released, skipping any the row still references.
            Dim oldTagImage As Image = TryCast(PictureBoxBackground.Tag, Image)
            Dim oldPBImage As Image = PictureBoxBackground.Image
            PictureBoxBackground.Tag = Nothing
            PictureBoxBackground.Image = Nothing
            If oldPBImage IsNot Nothing AndAlso (BackgroundImageObject Is Nothing OrElse oldPBImage.GetHashCode <> BackgroundImageObject.GetHashCode) Then
                oldPBImage.Dispose()
            End If
            If oldTagImage IsNot Nothing AndAlso (BackgroundOriginalImageObject Is Nothing OrElse oldTagImage.GetHashCode <> BackgroundOriginalImageObject.GetHashCode) Then
                oldTagImage.Dispose()
            End If
        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub
    ''' <summary>
    ''' Clears the row to no image, full opacity and no default logo, then closes as accepted
    ''' without checking the opacity text.
    ''' </summary>
    Private Sub cmdNoImage_Click(sender As Object, e As EventArgs) Handles cmdNoImage.Click
        Try
            BackgroundOption("OriginalImage") = Nothing
            BackgroundOption("Image") = Nothing
            BackgroundOption("Opacity") = 100
            BackgroundOption("UseDefaultLogo") = False
            DialogResult = Windows.Forms.DialogResult.OK
        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub

    Private Sub txtDescription_MouseClick(sender As Object, e As MouseEventArgs) Handles txtOpacity.MouseClick
        Try
            ' Opens the on-screen keyboard only when KeyboardForm is Nothing, so a click while one
            ' is already open does nothing. The text box's MaxLength is passed on as the input
            ' limit.
            If KeyboardForm Is Nothing Then
                KeyboardForm = New frmKeyBoard()
                KeyboardForm.ShowKeyboard(CType(sender, TextBox), txtOpacity.MaxLength, False, False, HelperLibrary.Keyboard.KeyboardControl.KeyboardTypes.Normal, GlobalMessages.Backgrounds.None)
            End If
        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub

    Private Sub btnBrowse_Click(sender As Object, e As EventArgs) Handles btnBrowse.Click
        Try

            Dim fileDialog As New OpenFileDialog
            ' The filter is built from the installed GDI+ encoders, with one entry per codec plus
            ' a final entry that joins every codec's extensions.
            Dim codecs As ImageCodecInfo() = ImageCodecInfo.GetImageEncoders()
            Dim sep As String = String.Empty
            Dim c As ImageCodecInfo
            Dim all As String = String.Empty
            Dim index As Integer = 1

            fileDialog.Filter = ""

            For Each c In codecs
                ' Drops the first eight characters of the codec name and replaces "Codec" with
                ' "Files". For a name like "Built-in BMP Codec" this gives "BMP Files". A name
                ' shorter than eight characters would throw here; the outer handler logs it and no
                ' dialog appears.
                Dim codecName As String = c.CodecName.Substring(8).Replace("Codec", "Files").Trim()
                fileDialog.Filter = String.Format("{0}{1}{2} ({3})|{3}", fileDialog.Filter, sep, codecName, c.FilenameExtension)
                sep = "|"
                If String.IsNullOrEmpty(all) Then
                    all = c.FilenameExtension
                Else
                    all = all + ";" + c.FilenameExtension
                End If
                index = index + 1
            Next c
            fileDialog.Filter = String.Format("{0}{1}{2} ({3})|{3}", fileDialog.Filter, sep, "Image Files", all)
            ' index ends at the codec count plus one, and FilterIndex is one-based, so the
            ' combined "Image Files" entry is preselected. With five encoders, index is 6, which
            ' selects the sixth and last entry.
            fileDialog.FilterIndex = index
            fileDialog.RestoreDirectory = True
            If fileDialog.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
                Try

                    Dim Opacity As Integer = 100
                    ' Integer.TryParse sets Opacity to 0 when the text is not a number, so
                    ' unreadable text renders the new preview at 0, not 100. Parsed values are
                    ' clamped to the range 0 to 100.
                    Integer.TryParse(txtOpacity.Text, Opacity)
                    If Opacity < 0 Then
                        Opacity = 0
                    ElseIf Opacity > 100 Then
                        Opacity = 100
                    End If

                    Dim newImage As Image = Globals.LoadImageAndReleaseHandle(fileDialog.FileName)
                    If Not newImage Is Nothing Then
                        ' An image larger than the primary screen in either dimension is scaled
                        ' down with Zoom to fit the screen's bounds, and the oversized copy is
                        ' released. For example, a 4000 by 3000 image on a 1920 by 1080 screen is
                        ' replaced by its resized copy.
                        If newImage.Width > Screen.PrimaryScreen.Bounds.Width OrElse newImage.Height > Screen.PrimaryScreen.Bounds.Height Then
                            Dim tmp As Image = newImage
                            newImage = Globals.ResizeImage(newImage, ResizeImageModes.Zoom, Screen.PrimaryScreen.Bounds.Width, Screen.PrimaryScreen.Bounds.Height)
                            tmp.Dispose()
                            tmp = Nothing
                        End If
                    End If

                    ' The current image pair is captured before the default logo is unchecked,
                    ' because unchecking triggers CheckedChanged, which may replace Tag and Image.
                    Dim newImage1 As Image = PictureBoxBackground.Image
                    Dim OldOriginalImage As Image = TryCast(PictureBoxBackground.Tag, Image)
                    chkUseDefaultLogo.Checked = False
                    PictureBoxBackground.Tag = newImage
                    PictureBoxBackground.Image = GlobalMessages.GenerateImageWithOpacity(newImage, Opacity, PictureBoxBackground.Width, PictureBoxBackground.Height, ResizeImageModes.Zoom)

                    ' These lines run after the uncheck because CheckedChanged's unchecked branch
                    ' hides the picture box, shows the not-available label and disables opacity.
                    lblNotAvailable.Visible = False
                    PictureBoxBackground.Visible = True
                    filename = fileDialog.FileName
                    cmdNoImage.Enabled = True
                    txtOpacity.Enabled = True
                    ' The previous preview and source are released unless they are the row's own
                    ' images.
                    If Not newImage1 Is Nothing Then
                        If BackgroundImageObject Is Nothing OrElse newImage1.GetHashCode <> BackgroundImageObject.GetHashCode Then
                            newImage1.Dispose()
                            newImage1 = Nothing
                        End If
                    End If
                    If Not OldOriginalImage Is Nothing Then
                        If BackgroundOriginalImageObject Is Nothing OrElse OldOriginalImage.GetHashCode <> BackgroundOriginalImageObject.GetHashCode Then
                            OldOriginalImage.Dispose()
                            OldOriginalImage = Nothing
                        End If
                    End If
                Catch ex As Exception
                    MessageBox.Show("Cannot read file from disk. Original error: " & ex.Message)
                End Try
            End If
        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub

    Private Sub txtOpacity_TextChanged(sender As Object, e As EventArgs) Handles txtOpacity.TextChanged
        Try
            ' Re-renders only while a picture is shown, since nothing needs updating while the
            ' not-available label is up. The source is always Tag, so successive edits don't
            ' compound opacity on an already faded preview. As when browsing, unparseable text
            ' yields 0.
            If PictureBoxBackground.Visible AndAlso Not lblNotAvailable.Visible AndAlso Not PictureBoxBackground.Image Is Nothing Then
                Dim Opacity As Integer = 100
                Integer.TryParse(txtOpacity.Text, Opacity)
                If Opacity < 0 Then
                    Opacity = 0
                ElseIf Opacity > 100 Then
                    Opacity = 100
                End If
                Dim newImage1 As Image = PictureBoxBackground.Image
                PictureBoxBackground.Image = GlobalMessages.GenerateImageWithOpacity(TryCast(PictureBoxBackground.Tag, Image), Opacity, PictureBoxBackground.Width, PictureBoxBackground.Height, ResizeImageModes.Zoom)


                If Not newImage1 Is Nothing Then
                    If BackgroundImageObject Is Nothing OrElse newImage1.GetHashCode <> BackgroundImageObject.GetHashCode Then
                        newImage1.Dispose()
                        newImage1 = Nothing
                    End If
                End If
            End If
        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub

    Private Sub chkUseDefaultLogo_CheckedChanged(sender As Object, e As EventArgs) Handles chkUseDefaultLogo.CheckedChanged
        Try
            Dim Opacity As Integer = 100
            ' When checked, the current pair is released unless the row owns it. The default image
            ' for bk then becomes the source, and its preview is rendered at the typed opacity.
            If chkUseDefaultLogo.Checked Then
                PictureBoxBackground.Visible = True
                lblNotAvailable.Visible = False
                Integer.TryParse(txtOpacity.Text, Opacity)
                If Opacity < 0 Then
                    Opacity = 0
                ElseIf Opacity > 100 Then
                    Opacity = 100
                End If
                Dim newImageOriginal As Image = TryCast(PictureBoxBackground.Tag, Image)
                If Not newImageOriginal Is Nothing Then
                    If BackgroundOriginalImageObject Is Nothing OrElse newImageOriginal.GetHashCode <> BackgroundOriginalImageObject.GetHashCode Then
                        newImageOriginal.Dispose()
                        newImageOriginal = Nothing
                    End If
                End If

                Dim newImage1 As Image = PictureBoxBackground.Image
                If Not newImage1 Is Nothing Then
                    If BackgroundImageObject Is Nothing OrElse newImage1.GetHashCode <> BackgroundImageObject.GetHashCode Then
                        newImage1.Dispose()
                        newImage1 = Nothing
                    End If
                End If

                Dim DefaultImage As Image = GlobalMessages.GetDefaultBackgroundImage(Me.bk, True)

                PictureBoxBackground.Tag = DefaultImage
                PictureBoxBackground.Image = GlobalMessages.GenerateImageWithOpacity(DefaultImage, Opacity, PictureBoxBackground.Width, PictureBoxBackground.Height, ResizeImageModes.Zoom)

                txtOpacity.Enabled = True
            Else
                ' When unchecked, the pair is released the same way and cleared, the preview is
                ' hidden and opacity is locked, which returns the form to its no-image state.
                Dim newImageOriginal As Image = TryCast(PictureBoxBackground.Tag, Image)
                If Not newImageOriginal Is Nothing Then
                    If BackgroundOriginalImageObject Is Nothing OrElse newImageOriginal.GetHashCode <> BackgroundOriginalImageObject.GetHashCode Then
                        newImageOriginal.Dispose()
                        newImageOriginal = Nothing
                    End If
                End If

                Dim newImage1 As Image = PictureBoxBackground.Image
                If Not newImage1 Is Nothing Then
                    If BackgroundImageObject Is Nothing OrElse newImage1.GetHashCode <> BackgroundImageObject.GetHashCode Then
                        newImage1.Dispose()
                        newImage1 = Nothing
                    End If
                End If
                PictureBoxBackground.Tag = Nothing
                PictureBoxBackground.Image = Nothing
                PictureBoxBackground.Visible = False
                lblNotAvailable.Visible = True

                txtOpacity.Enabled = False
            End If
        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub
End Class
