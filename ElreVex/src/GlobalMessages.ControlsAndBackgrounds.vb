' Reads and writes per-item appearance settings (colors, fonts, background images, opacity and
' logo flags) under one current-user registry key. Each value's name is a prefix joined to the
' enum member's name. Getters fall back to built-in defaults when a value is absent, and setters
' compare against the getter first, so they write only on change. Background images live as files
' in ImagesDirectory while the registry keeps just the file name, and GetRegistryBackgroundImage
' combines the file, a default resource and the stored opacity into a fresh image. The
' ApplySettings overloads read these getters and push the results onto WinForms, keyboard and
' date-picker controls, assigning only properties whose values differ.
Imports System.ComponentModel
Imports HelperLibrary

Partial Public Class GlobalMessages
    ''' <summary>
    ''' Returns the text color for a text box state as an ARGB integer, read from
    ''' "TextBoxForeColorArgb" plus the state name, e.g. TextBoxForeColorArgbError_. A stored 0 is
    ''' treated exactly like a missing value, so fully transparent black can never be kept as a
    ''' setting.
    ''' </summary>
    Public Shared Function GetRegistryForeColorArgb(ByVal msg As TextBoxStates) As Integer
        'Text box state colors are completely optional. We'll keep it readable if no color exists.
        Dim returnValue As Integer = 0
        ' Registry.GetValue returns the supplied 0 when the value name is missing, and
        ' Convert.ToInt32 turns whatever object comes back, a DWORD or numeric text, into an
        ' Integer.
        Dim regValue As Integer = Convert.ToInt32(Microsoft.Win32.Registry.GetValue("HKEY_CURRENT_USER\Software\Sytaria\EIOBoardKiosk", "TextBoxForeColorArgb" & msg.ToString, 0))
        If regValue = 0 Then
            'No color stored. Provide readable defaults.
            Select Case msg
                ' Default_ and Active share a dark grey, Error_ gets red, and every other state
                ' falls through to black.
                Case TextBoxStates.Default_, TextBoxStates.Active
                    returnValue = Color.FromArgb(90, 90, 90).ToArgb
                Case TextBoxStates.Error_
                    returnValue = Color.FromArgb(204, 0, 34).ToArgb
                Case Else
                    returnValue = Color.Black.ToArgb
            End Select
        Else
            returnValue = regValue
        End If
        Return returnValue
    End Function


    ''' <summary>
    ''' Font family name for a custom control. DateTimePickerLabels with no value inherits whatever
    ''' the DateTimePicker entry resolves to, so labels follow the picker until they are given their
    ''' own family. The recursion stops after one step because the inner call is never for
    ''' DateTimePickerLabels.
    ''' </summary>
    Public Shared Function GetRegistryFontFamily(ByVal msg As CustomControls) As String
        Dim regValue As String = Microsoft.Win32.Registry.GetValue("HKEY_CURRENT_USER\Software\Sytaria\EIOBoardKiosk", "CustomControlFontFamily" & msg.ToString, Nothing)
        If String.IsNullOrWhiteSpace(regValue) Then
            If msg = CustomControls.DateTimePickerLabels Then
                Return GetRegistryFontFamily(CustomControls.DateTimePicker)
            Else
                Return "Open Sans"
            End If
        Else
            Return regValue
        End If
    End Function
    ''' <summary>
    ''' Writes only when the new value differs from what the getter resolves, defaults included.
    ''' Saving the default, for example "Open Sans" when nothing is stored, therefore writes
    ''' nothing, and the entry keeps tracking the built-in or inherited value.
    ''' </summary>
    Public Shared Sub SetRegistryFontFamily(ByVal msg As CustomControls, ByVal value As String)
        If Not GetRegistryFontFamily(msg) = value Then
            Microsoft.Win32.Registry.SetValue("HKEY_CURRENT_USER\Software\Sytaria\EIOBoardKiosk", "CustomControlFontFamily" & msg.ToString, Convert.ToString(value))
        End If
    End Sub


    ''' <summary>
    ''' Style text may hold several FontStyle names. ApplySettings turns semicolons into commas
    ''' before Enum.Parse, so stored "Bold;Italic" becomes Bold Or Italic. It uses the same
    ''' label-to-picker inheritance as the family getter, otherwise Regular.
    ''' </summary>
    Public Shared Function GetRegistryFontStyle(ByVal msg As CustomControls) As String
        'Bold, Italic, Underline, Strikeout (multi-value)
        Dim regValue As String = Microsoft.Win32.Registry.GetValue("HKEY_CURRENT_USER\Software\Sytaria\EIOBoardKiosk", "CustomControlFontStyle" & msg.ToString, Nothing)
        If String.IsNullOrWhiteSpace(regValue) Then
            If msg = CustomControls.DateTimePickerLabels Then
                Return GetRegistryFontStyle(CustomControls.DateTimePicker)
            Else
                Return FontStyle.Regular.ToString
            End If
        Else
            Return regValue
        End If
    End Function
    ''' <summary>
    ''' Default style per label message: clock, status, name, resource, availability and system-time
    ''' labels are bold, the skip-video hint is underlined, and the rest are regular.
    ''' </summary>
    Public Shared Function GetDefaultFontStyle(ByVal msg As LabelMessages) As String
        Select Case msg
            Case LabelMessages.ClockLabel, LabelMessages.StatusLabels, LabelMessages.WelcomeFullName, LabelMessages.ResourceName, LabelMessages.Available,
                LabelMessages.InUse, LabelMessages.ResourceSystemTime
                Return FontStyle.Bold.ToString
            Case LabelMessages.GuestVideoAllowSkipIfJustWatched
                Return FontStyle.Underline.ToString
            Case Else
                Return FontStyle.Regular.ToString
        End Select
    End Function
    ''' <summary>
    ''' Both branches return Regular, so every button message gets a regular default style.
    ''' </summary>
    Public Shared Function GetDefaultFontStyle(ByVal msg As ButtonMessages) As String
        Select Case msg
            Case ButtonMessages.DateTimePickerSave, ButtonMessages.Logoff, ButtonMessages.ReturningButtons, ButtonMessages.StatusButtons,
                ButtonMessages.Timesheet, ButtonMessages.Notes, ButtonMessages.Update
                Return FontStyle.Regular.ToString
            Case Else
                Return FontStyle.Regular.ToString
        End Select
    End Function
    Public Shared Sub SetRegistryFontStyle(ByVal msg As CustomControls, ByVal value As String)
        If Not GetRegistryFontStyle(msg) = value Then
            'Bold, Italic, Underline, Strikeout (multi-value)
            Microsoft.Win32.Registry.SetValue("HKEY_CURRENT_USER\Software\Sytaria\EIOBoardKiosk", "CustomControlFontStyle" & msg.ToString, Convert.ToString(value))
        End If
    End Sub


    ''' <summary>
    ''' Size is kept as text and converted with Convert.ToSingle by ApplySettings. "16" is the
    ''' fallback, and DateTimePickerLabels again inherits from DateTimePicker when empty.
    ''' </summary>
    Public Shared Function GetRegistryFontSize(ByVal msg As CustomControls) As String
        Dim regValue As String = Microsoft.Win32.Registry.GetValue("HKEY_CURRENT_USER\Software\Sytaria\EIOBoardKiosk", "CustomControlFontSize" & msg.ToString, Nothing)
        If String.IsNullOrWhiteSpace(regValue) Then
            If msg = CustomControls.DateTimePickerLabels Then
                Return GetRegistryFontSize(CustomControls.DateTimePicker)
            Else
                Return "16"
            End If
        Else
            Return regValue
        End If
    End Function
    Public Shared Sub SetRegistryFontSize(ByVal msg As CustomControls, ByVal value As String)
        If Not GetRegistryFontSize(msg) = value Then
            Microsoft.Win32.Registry.SetValue("HKEY_CURRENT_USER\Software\Sytaria\EIOBoardKiosk", "CustomControlFontSize" & msg.ToString, Convert.ToString(value))
        End If
    End Sub


    ''' <summary>
    ''' The write is skipped when the value already equals the resolved one. Because the getter
    ''' reads 0 as unset, storing 0 brings back the default color.
    ''' </summary>
    Public Shared Sub SetRegistryBackColorArgb(ByVal msg As CustomControls, ByVal value As Integer)
        If Not GetRegistryBackColorArgb(msg) = value Then
            Microsoft.Win32.Registry.SetValue("HKEY_CURRENT_USER\Software\Sytaria\EIOBoardKiosk", "CustomControlBackColorArgb" & msg.ToString, value)
        End If
    End Sub
    ''' <summary>
    ''' Back color for a custom control. A missing or zero value gives white for the new date-picker
    ''' background and a dark blue (8, 65, 120) for everything else.
    ''' </summary>
    Public Shared Function GetRegistryBackColorArgb(ByVal msg As CustomControls) As Integer
        Dim regValue As Integer = Convert.ToInt32(Microsoft.Win32.Registry.GetValue("HKEY_CURRENT_USER\Software\Sytaria\EIOBoardKiosk", "CustomControlBackColorArgb" & msg.ToString, 0))
        If regValue = 0 Then
            If msg = CustomControls.NewDateTimePickerBackground Then
                Return Color.White.ToArgb()
            Else
                Return Color.FromArgb(8, 65, 120).ToArgb()
            End If
        Else
            Return regValue
        End If
    End Function
    Public Shared Sub SetRegistryForeColorArgb(ByVal msg As CustomControls, ByVal value As Integer)
        If Not GetRegistryForeColorArgb(msg) = value Then
            Microsoft.Win32.Registry.SetValue("HKEY_CURRENT_USER\Software\Sytaria\EIOBoardKiosk", "CustomControlForeColorArgb" & msg.ToString, value)
        End If
    End Sub
    ''' <summary>
    ''' Labels default to black so they stay readable on the white picker background. All other
    ''' controls, the picker theme included, default to white against the dark blue back color.
    ''' </summary>
    Public Shared Function GetRegistryForeColorArgb(ByVal msg As CustomControls) As Integer
        Dim regValue As Integer = Convert.ToInt32(Microsoft.Win32.Registry.GetValue("HKEY_CURRENT_USER\Software\Sytaria\EIOBoardKiosk", "CustomControlForeColorArgb" & msg.ToString, 0))
        If regValue = 0 Then
            If msg = CustomControls.DateTimePickerLabels Then
                Return Color.Black.ToArgb()
            ElseIf msg = CustomControls.NewDateTimePickerTheme Then
                Return Color.White.ToArgb
            Else
                Return Color.White.ToArgb()
            End If
        Else
            Return regValue
        End If
    End Function


    ''' <summary>
    ''' Registry.SetValue stores a Boolean as text, which is why the getter reads the entry back as
    ''' a String.
    ''' </summary>
    Public Shared Sub SetRegistryBackgroundUseDefaultLogo(ByVal msg As Backgrounds, ByVal value As Boolean)
        If Not GetRegistryBackgroundUseDefaultLogo(msg) = value Then
            Microsoft.Win32.Registry.SetValue("HKEY_CURRENT_USER\Software\Sytaria\EIOBoardKiosk", "BackgroundUseDefaultLogo" & msg.ToString, value)
        End If
    End Sub
    ''' <summary>
    ''' An empty or missing entry defers to GetDefaultBackgroundUseDefaultLogo, which is true only
    ''' for the two bottom logos. Otherwise the stored text, such as "True", is converted to Boolean
    ''' by the implicit return conversion.
    ''' </summary>
    Public Shared Function GetRegistryBackgroundUseDefaultLogo(ByVal msg As Backgrounds) As Boolean
        Dim regValue As String = Microsoft.Win32.Registry.GetValue("HKEY_CURRENT_USER\Software\Sytaria\EIOBoardKiosk", "BackgroundUseDefaultLogo" & msg.ToString, Nothing)
        If String.IsNullOrWhiteSpace(regValue) Then
            Return GetDefaultBackgroundUseDefaultLogo(msg)
        Else
            Return regValue
        End If
    End Function


    ''' <summary>
    ''' Kept private so the stored name is changed only by SetRegistryBackgroundImage, which also
    ''' deletes and writes the matching file on disk.
    ''' </summary>
    Private Shared Sub SetRegistryBackgroundImageFileName(ByVal msg As Backgrounds, ByVal value As String)
        If Not GetRegistryBackgroundImageFileName(msg) = value Then
            Microsoft.Win32.Registry.SetValue("HKEY_CURRENT_USER\Software\Sytaria\EIOBoardKiosk", "BackgroundImage" & msg.ToString, value)
        End If
    End Sub
    ''' <summary>
    ''' Returns just the file name relative to ImagesDirectory, or an empty string when none is
    ''' stored, since both the "" default and Convert.ToString of Nothing give that.
    ''' </summary>
    Private Shared Function GetRegistryBackgroundImageFileName(ByVal msg As Backgrounds) As String
        Return Convert.ToString(Microsoft.Win32.Registry.GetValue("HKEY_CURRENT_USER\Software\Sytaria\EIOBoardKiosk", "BackgroundImage" & msg.ToString, ""))
    End Function
    ''' <summary>
    ''' Folder under the application data path that holds the background files named and saved by
    ''' SetRegistryBackgroundImage.
    ''' </summary>
    Public Shared ReadOnly Property ImagesDirectory As String
        Get
            Return System.IO.Path.Combine(Globals.AppDataPath, "Images")
        End Get
    End Property
    ''' <summary>
    ''' Built-in image for a background slot. The two logos come only from Globals.SearchImages and
    ''' are Nothing when searchUserLogos is False. The screen backgrounds map to one of the project
    ''' resources, and any slot not listed returns Nothing.
    ''' </summary>
    Public Shared Function GetDefaultBackgroundImage(ByVal msg As Backgrounds, Optional ByVal searchUserLogos As Boolean = True) As Image
        Dim retImage As Image = Nothing
        If msg = Backgrounds.LeftBottomLogo Then
            If searchUserLogos = True Then
                retImage = Globals.SearchImages(logoName:="LeftLogo")
            End If
        ElseIf msg = Backgrounds.RightBottomLogo Then
            If searchUserLogos = True Then
                retImage = Globals.SearchImages(logoName:="RightLogo")
            End If
        ElseIf msg = Backgrounds.GuestWelcome Then
            retImage = My.Resources.WelcomeBackground
        ElseIf msg = Backgrounds.GuestConfirmation OrElse msg = Backgrounds.GuestQuestion OrElse msg = Backgrounds.UserLogin Then
            retImage = My.Resources.ConfirmBackground
        ElseIf msg = Backgrounds.EmployeeLogin OrElse
               msg = Backgrounds.GuestSignOut OrElse
               msg = Backgrounds.MainScreen OrElse
               msg = Backgrounds.MeetingRoomDisplay OrElse
               msg = Backgrounds.Lock OrElse
               msg = Backgrounds.LanguageSelect Then
            retImage = My.Resources.QuestionBackground
        ElseIf msg = Backgrounds.GuestLabeling Then
            retImage = My.Resources.QuestionBackground
        ElseIf msg = Backgrounds.StatusboardDetails OrElse
               msg = Backgrounds.Statusboard Then
            retImage = My.Resources.StatusBoardDetailBackground
        End If
        Return retImage
    End Function
    ''' <summary>
    ''' Only the left and right bottom logos use the default logo unless a stored flag says
    ''' otherwise.
    ''' </summary>
    Public Shared Function GetDefaultBackgroundUseDefaultLogo(ByVal msg As Backgrounds) As Boolean
        If msg = Backgrounds.LeftBottomLogo Then
            Return True
        ElseIf msg = Backgrounds.RightBottomLogo Then
            Return True
        Else
            Return False
        End If
    End Function
    ''' <summary>
    ''' Resolves the image actually shown for a slot. Logos flagged to use the default go straight
    ''' to GetDefaultBackgroundImage. Any other case loads the stored file from ImagesDirectory and
    ''' falls back to the default when no name is stored or the file no longer exists. The caller
    ''' owns the returned image.
    ''' </summary>
    Public Shared Function GetRegistryBackgroundImage(ByVal msg As Backgrounds, Optional ByVal applyRegistryOpacity As Boolean = True) As Image
        Dim retImage As Image = Nothing
        If (msg = Backgrounds.LeftBottomLogo OrElse msg = Backgrounds.RightBottomLogo) AndAlso GetRegistryBackgroundUseDefaultLogo(msg) Then
            retImage = GetDefaultBackgroundImage(msg:=msg, searchUserLogos:=True)
        Else 'Wasn't told to use default for the logo so lets look it up.
            Dim imgFileName As String = GetRegistryBackgroundImageFileName(msg:=msg)
            If Not String.IsNullOrEmpty(imgFileName) Then
                'Load a new instance of the stored image:
                imgFileName = System.IO.Path.Combine(ImagesDirectory, imgFileName)
                If System.IO.File.Exists(imgFileName) Then
                    retImage = Globals.LoadImageAndReleaseHandle(imgFileName)
                Else
                    retImage = GetDefaultBackgroundImage(msg)
                End If
            Else
                retImage = GetDefaultBackgroundImage(msg)
            End If
        End If
        ' The copy from GenerateImageWithOpacity replaces the loaded image, which is disposed so
        ' only one bitmap survives. Even at the default opacity of 100 this produces a copy,
        ' capped at the primary screen size.
        If applyRegistryOpacity And Not retImage Is Nothing Then
            'Generate a copy with the correct opacity applied
            Dim opacity As Integer = GetRegistryBackgroundOpacity(msg)
            Dim tempRet As Image = GenerateImageWithOpacity(baseImage:=retImage, opacity:=opacity)
            retImage.Dispose()
            retImage = tempRet
        End If
        Return retImage
    End Function
    ''' <summary>
    ''' Stores a background: it clamps opacity to 0–100, removes the old file, records the new file
    ''' name, opacity and logo flag, then writes the image. COUNT and a value of 0 are ignored with
    ''' no change. useDefaultLogo is forced False for any slot that is not a bottom logo.
    ''' </summary>
    Public Shared Sub SetRegistryBackgroundImage(ByVal msg As Backgrounds, ByVal img As Image, ByVal opacity As Integer, ByVal useDefaultLogo As Boolean)
        Dim fileName As String
        Dim curName As String = String.Empty
        If Not msg = Backgrounds.COUNT AndAlso Not msg = 0 Then
            If Not msg = Backgrounds.LeftBottomLogo AndAlso Not msg = Backgrounds.RightBottomLogo Then useDefaultLogo = False
            If opacity < 0 Then opacity = 0
            If opacity > 100 Then opacity = 100

            'Delete the current file if it exists:
            curName = GetRegistryBackgroundImageFileName(msg)
            If Not String.IsNullOrEmpty(curName) Then
                fileName = System.IO.Path.Combine(ImagesDirectory, curName)
                Try
                    ' A file that cannot be deleted is only logged, and the method carries on with
                    ' the new settings.
                    If System.IO.File.Exists(fileName) Then System.IO.File.Delete(fileName)
                Catch ex As Exception
                    Main.Log.WriteLine(ex)
                End Try
            End If

            If (msg = GlobalMessages.Backgrounds.LeftBottomLogo OrElse msg = GlobalMessages.Backgrounds.RightBottomLogo) AndAlso
                useDefaultLogo Then
                curName = String.Empty
            ElseIf img Is Nothing Then
                curName = String.Empty
            Else
                ' The name is "BackgroundImage" plus the slot, e.g. BackgroundImageMainScreen,
                ' followed by the extension from Globals.GetImageExtension, which is given "dat"
                ' as its fallback.
                curName = "BackgroundImage" & msg.ToString & "." & Globals.GetImageExtension(img, "dat")
            End If
            ' Registry entries are updated before the file is written. If the save below fails,
            ' the stored name points at a missing file, and GetRegistryBackgroundImage then falls
            ' back to the default image.
            SetRegistryBackgroundImageFileName(msg, curName)
            SetRegistryBackgroundOpacity(msg, opacity)
            SetRegistryBackgroundUseDefaultLogo(msg, useDefaultLogo)
            'Save the background image in ImagesDirectory:
            If Not System.IO.Directory.Exists(ImagesDirectory) Then
                System.IO.Directory.CreateDirectory(ImagesDirectory)
            End If
            ' When curName is empty this path is ImagesDirectory itself. File.Exists is False for
            ' a directory, so nothing is deleted, and nothing is saved because either img is
            ' Nothing or the logo default applies.
            fileName = System.IO.Path.Combine(ImagesDirectory, curName)
            Try
                If System.IO.File.Exists(fileName) Then System.IO.File.Delete(fileName)
            Catch ex As Exception
                Main.Log.WriteLine(ex)
            End Try
            If (msg = GlobalMessages.Backgrounds.LeftBottomLogo OrElse msg = GlobalMessages.Backgrounds.RightBottomLogo) AndAlso
                useDefaultLogo Then
                'Dont save the image
            Else
                Try
                    If Not img Is Nothing Then
                        ' Save errors are only logged, and the settings written above stay in
                        ' place.
                        img.Save(fileName)
                    End If
                Catch ex As Exception
                    Main.Log.WriteLine(ex)
                End Try
            End If


        End If
    End Sub
    ''' <summary>
    ''' Sizes the output with Globals.CalculateSize from the base size, target width and height and
    ''' resize mode, then delegates to the width/height overload.
    ''' </summary>
    Public Shared Function GenerateImageWithOpacity(ByVal baseImage As Image, ByVal opacity As Integer, ByVal newWidth As Integer, ByVal newHeight As Integer, ByVal resizeMode As ResizeImageModes) As Image
        If baseImage Is Nothing Then
            Return Nothing
        Else
            Dim size As Size = Globals.CalculateSize(currentSize:=baseImage.Size, resizeMode:=resizeMode, newWidth:=newWidth, newHeight:=newHeight)
            Return GenerateImageWithOpacity(baseImage:=baseImage, opacity:=opacity, width:=size.Width, height:=size.Height)
        End If
    End Function
    ''' <summary>
    ''' Keeps the source size unless either side exceeds the primary screen, in which case both
    ''' sides become the screen size. For example, a 4000x1000 image on a 1920x1080 screen is drawn
    ''' at 1920x1080, so its aspect ratio is not kept.
    ''' </summary>
    Public Shared Function GenerateImageWithOpacity(ByVal baseImage As Image, ByVal opacity As Integer) As Image
        If baseImage Is Nothing Then
            Return Nothing
        Else
            Dim width As Integer = baseImage.Width
            Dim height As Integer = baseImage.Height
            If width > Screen.PrimaryScreen.Bounds.Width OrElse height > Screen.PrimaryScreen.Bounds.Height Then
                width = Screen.PrimaryScreen.Bounds.Width
                height = Screen.PrimaryScreen.Bounds.Height
            End If
            Return GenerateImageWithOpacity(baseImage:=baseImage, opacity:=opacity, width:=width, height:=height)
        End If
    End Function
    ''' <summary>
    ''' Draws the base image, scaled to the given size, into a new 32-bit ARGB bitmap through a
    ''' color matrix. The base image is left for the caller to dispose.
    ''' </summary>
    Public Shared Function GenerateImageWithOpacity(ByVal baseImage As Image, ByVal opacity As Integer, ByVal width As Integer, ByVal height As Integer) As Image
        If baseImage Is Nothing Then
            Return Nothing
        Else
            If opacity < 0 Then
                opacity = 0
            ElseIf opacity > 100 Then
                opacity = 100
            End If
            ' Width and height must be positive, since the Bitmap constructor rejects 0.
            Dim retImage As Image = New Bitmap(width, height, System.Drawing.Imaging.PixelFormat.Format32bppArgb)
            Using gr As Graphics = Graphics.FromImage(retImage)
                Using attributes As New System.Drawing.Imaging.ImageAttributes
                    Dim matrix As New System.Drawing.Imaging.ColorMatrix()
                    ' Matrix33 is the alpha scale factor. Because / is floating division in VB,
                    ' opacity 40 gives 0.4 and each pixel's alpha is multiplied by it, 100 keeps
                    ' alpha unchanged, and 0 makes the image invisible.
                    matrix.Matrix33 = opacity / 100
                    ' ColorAdjustType.Bitmap applies the matrix to bitmap drawing, which is what
                    ' the DrawImage call below does.
                    attributes.SetColorMatrix(matrix, Imaging.ColorMatrixFlag.Default, Imaging.ColorAdjustType.Bitmap)
                    gr.DrawImage(baseImage,
                                 New Rectangle(0, 0, retImage.Width, retImage.Height),
                                 0, 0, baseImage.Width, baseImage.Height,
                                 GraphicsUnit.Pixel, attributes)
                End Using
            End Using
            Return retImage
        End If
    End Function


    ''' <summary>
    ''' Called by SetRegistryBackgroundImage with a value already clamped to 0–100.
    ''' </summary>
    Public Shared Sub SetRegistryBackgroundOpacity(ByVal msg As Backgrounds, ByVal value As Integer)
        If Not GetRegistryBackgroundOpacity(msg) = value Then
            Microsoft.Win32.Registry.SetValue("HKEY_CURRENT_USER\Software\Sytaria\EIOBoardKiosk", "BackgroundOpacity" & msg.ToString, value)
        End If
    End Sub
    ''' <summary>
    ''' A missing value means fully opaque (100). Unlike the color getters, a stored 0 is kept, so a
    ''' background can be saved as fully transparent.
    ''' </summary>
    Public Shared Function GetRegistryBackgroundOpacity(ByVal msg As Backgrounds) As Integer
        Dim regValue As Object = Microsoft.Win32.Registry.GetValue("HKEY_CURRENT_USER\Software\Sytaria\EIOBoardKiosk", "BackgroundOpacity" & msg.ToString, Nothing)
        If regValue Is Nothing Then
            Return 100
        Else
            Return Convert.ToInt32(regValue)
        End If
    End Function


    '''<summary>Applies settings to a control from the registry.</summary>
    Public Shared Sub ApplySettings(ByVal msg As CustomControls, ByVal ctrl As Control)
        ' Null or disposed controls are ignored. Each property is set only when it differs, so
        ' reapplying unchanged settings neither replaces the Font nor reassigns colors.
        If Not ctrl Is Nothing AndAlso Not ctrl.IsDisposed Then
            'Back color:
            Dim tmpCol As Color = Color.FromArgb(GetRegistryBackColorArgb(msg))
            If Not ctrl.BackColor = tmpCol Then ctrl.BackColor = tmpCol

            'Fore color:
            tmpCol = Color.FromArgb(GetRegistryForeColorArgb(msg))
            If Not ctrl.ForeColor = tmpCol Then ctrl.ForeColor = tmpCol

            'Font
            Dim fontFamily As String = GetRegistryFontFamily(msg)
            Dim fontSize As Single = Convert.ToSingle(GetRegistryFontSize(msg))
            ' A multi-value style such as "Bold;Italic" becomes "Bold,Italic", which Enum.Parse
            ' reads as the combined flags. A name that is not a FontStyle member makes Enum.Parse
            ' throw.
            Dim fontStyle As FontStyle = [Enum].Parse(GetType(FontStyle), GetRegistryFontStyle(msg).Replace(";"c, ","c))
            If Not ctrl.Font.FontFamily.Name = fontFamily OrElse
               Not ctrl.Font.Size = fontSize OrElse
               Not ctrl.Font.Style = fontStyle Then
                ' A new Font is built only when family, size or style changed. For example, stored
                ' "Open Sans", "16" and "Bold" against a control already using Open Sans 16 bold
                ' leaves the font untouched.
                ctrl.Font = New Font(fontFamily, fontSize, fontStyle)
            End If
        End If
    End Sub
    '''<summary>Applies settings to a control from the registry.</summary>
    Public Shared Sub ApplySettings(ByVal msg As CustomControls, ByVal ctrl As HelperLibrary.Keyboard.KeyboardControl)
        If Not ctrl Is Nothing AndAlso Not ctrl.IsDisposed Then
            'Back color:
            Dim tmpCol As Color = Color.FromArgb(GetRegistryBackColorArgb(msg))
            ' For the on-screen keyboard the back color goes to DefaultKeyStyle, so it colors the
            ' keys rather than the control surface.
            If Not ctrl.DefaultKeyStyle.BackColor = tmpCol Then ctrl.DefaultKeyStyle.BackColor = tmpCol

            'Fore color:
            tmpCol = Color.FromArgb(GetRegistryForeColorArgb(msg))
            If Not ctrl.ForeColor = tmpCol Then ctrl.ForeColor = tmpCol

            'Font
            Dim fontFamily As String = GetRegistryFontFamily(msg)
            Dim fontSize As Single = Convert.ToSingle(GetRegistryFontSize(msg))
            Dim fontStyle As FontStyle = [Enum].Parse(GetType(FontStyle), GetRegistryFontStyle(msg).Replace(";"c, ","c))
            If Not ctrl.Font.FontFamily.Name = fontFamily OrElse
               Not ctrl.Font.Size = fontSize OrElse
               Not ctrl.Font.Style = fontStyle Then
                ctrl.Font = New Font(fontFamily, fontSize, fontStyle)
            End If
        End If
    End Sub
    '''<summary>Applies settings to a control from the registry.</summary>
    Public Shared Sub ApplySettings(ByVal ctrl As WpfUserControls.WpfDateTimePicker)
        ' The theme back color is split into light, mid and dark shades with ControlPaint.Light
        ' and ControlPaint.Dark, and each is converted channel by channel to a WPF color. When the
        ' theme color is white, the three shades are left as the control already has them.
        If Not ctrl Is Nothing Then
            Dim tmpCol As Color
            Dim col As Color = Color.FromArgb(GetRegistryBackColorArgb(CustomControls.NewDateTimePickerTheme))
            ' Comparing ToArgb values rather than Color objects lets a white read from the
            ' registry match the named Color.White, which Color equality alone would not.
            If Not col.ToArgb = Color.White.ToArgb Then
                tmpCol = ControlPaint.Light(col)
                Dim light As System.Windows.Media.Color =
                            System.Windows.Media.Color.FromArgb(tmpCol.A, tmpCol.R, tmpCol.G, tmpCol.B)

                tmpCol = ControlPaint.Dark(col)
                Dim dark As System.Windows.Media.Color =
                               System.Windows.Media.Color.FromArgb(tmpCol.A, tmpCol.R, tmpCol.G, tmpCol.B)

                Dim mid As System.Windows.Media.Color =
                              System.Windows.Media.Color.FromArgb(col.A, col.R, col.G, col.B)

                ctrl.LightColor = light
                ctrl.MidColor = mid
                ctrl.DarkColor = dark
            End If
            'Fore color:
            tmpCol = Color.FromArgb(GetRegistryForeColorArgb(CustomControls.NewDateTimePickerTheme))
            Dim fore As System.Windows.Media.Color =
                          System.Windows.Media.Color.FromArgb(tmpCol.A, tmpCol.R, tmpCol.G, tmpCol.B)
            ctrl.ForeColor = fore
            'Font
            Dim fontFamily As String = GetRegistryFontFamily(CustomControls.NewDateTimePickerTheme)
            ctrl.MyFontFamily = fontFamily


            ' The control background comes from a separate entry whose default is white.
            tmpCol = Color.FromArgb(GetRegistryBackColorArgb(CustomControls.NewDateTimePickerBackground))
            Dim back As System.Windows.Media.Color =
                          System.Windows.Media.Color.FromArgb(tmpCol.A, tmpCol.R, tmpCol.G, tmpCol.B)
            ctrl.BackColor = back
        End If
    End Sub
    '''<summary>Applies settings to a control from the registry.</summary>
    Public Shared Sub ApplySettings(ByVal ctrl As HelperLibrary.AdvDateTimePicker)
        ' Combines several entries. Text box state colors drive the text and date-part
        ' highlighting, the DateTimePicker entry drives the numeric keypad and base font, and
        ' DateTimePickerLabels drives label color and font. Label font values inherit the
        ' DateTimePicker ones when unset, but label fore color defaults to black on its own.
        If Not ctrl Is Nothing AndAlso Not ctrl.IsDisposed Then
            Dim tmpCol As Color
            'Fore color:
            tmpCol = Color.FromArgb(GetRegistryForeColorArgb(TextBoxStates.Default_))
            If Not ctrl.ForeColor = tmpCol Then ctrl.ForeColor = tmpCol

            'Selectedlabel back
            tmpCol = Color.FromArgb(GetRegistryBackColorArgb(TextBoxStates.Active))
            If Not ctrl.SelectedDateTimePartBackColor = tmpCol Then ctrl.SelectedDateTimePartBackColor = tmpCol
            tmpCol = Color.FromArgb(GetRegistryBackColorArgb(TextBoxStates.Default_))
            If Not ctrl.DefaultDateTimePartBackColor = tmpCol Then ctrl.DefaultDateTimePartBackColor = tmpCol
            'numerickeyboard colors:
            tmpCol = Color.FromArgb(GetRegistryBackColorArgb(CustomControls.DateTimePicker))
            If Not ctrl.NumericKeyboardDefaultKeyStyle.BackColor = tmpCol Then ctrl.NumericKeyboardDefaultKeyStyle.BackColor = tmpCol
            tmpCol = Color.FromArgb(GetRegistryForeColorArgb(CustomControls.DateTimePicker))
            If Not ctrl.NumericKeyboardDefaultKeyStyle.ForeColor = tmpCol Then ctrl.NumericKeyboardDefaultKeyStyle.ForeColor = tmpCol

            'Labels colors:
            tmpCol = Color.FromArgb(GetRegistryForeColorArgb(CustomControls.DateTimePickerLabels))
            If Not ctrl.LabelForeColor = tmpCol Then ctrl.LabelForeColor = tmpCol

            'Base font
            Dim fontFamily As String = GetRegistryFontFamily(CustomControls.DateTimePicker)
            Dim fontSize As Single = Convert.ToSingle(GetRegistryFontSize(CustomControls.DateTimePicker))
            Dim fontStyle As FontStyle = [Enum].Parse(GetType(FontStyle), GetRegistryFontStyle(CustomControls.DateTimePicker).Replace(";"c, ","c))
            If Not ctrl.Font.FontFamily.Name = fontFamily OrElse
               Not ctrl.Font.Size = fontSize OrElse
               Not ctrl.Font.Style = fontStyle Then
                ctrl.Font = New Font(fontFamily, fontSize, fontStyle)
            End If
            'Labels font:
            fontFamily = GetRegistryFontFamily(CustomControls.DateTimePickerLabels)
            fontSize = Convert.ToSingle(GetRegistryFontSize(CustomControls.DateTimePickerLabels))
            fontStyle = [Enum].Parse(GetType(FontStyle), GetRegistryFontStyle(CustomControls.DateTimePickerLabels).Replace(";"c, ","c))
            ' Label font is compared and rebuilt separately from the base font, so changing only
            ' the label settings leaves ctrl.Font untouched.
            If Not ctrl.LabelFont.FontFamily.Name = fontFamily OrElse
               Not ctrl.LabelFont.Size = fontSize OrElse
               Not ctrl.LabelFont.Style = fontStyle Then
                ctrl.LabelFont = New Font(fontFamily, fontSize, fontStyle)
            End If
        End If
    End Sub
    '''<summary>Applies settings to a control from the registry.</summary>
    Public Shared Sub ApplySettings(ByVal msg As CustomControls, ByVal ctrl As Button)
        If Not ctrl Is Nothing AndAlso Not ctrl.IsDisposed Then
            'Back color:
            Dim tmpCol As Color = Color.FromArgb(GetRegistryBackColorArgb(msg))
            If Not ctrl.BackColor = tmpCol Then ctrl.BackColor = tmpCol

            'Fore color:
            tmpCol = Color.FromArgb(GetRegistryForeColorArgb(msg))
            If Not ctrl.ForeColor = tmpCol Then ctrl.ForeColor = tmpCol

            'RightToLeft
            If Not g_ActiveLocalization Is Nothing Then
                ctrl.RightToLeft = If(g_ActiveLocalization.RightToLeft, RightToLeft.Yes, RightToLeft.No)
            Else
                ctrl.RightToLeft = RightToLeft.No
            End If

            'Font
            Dim fontFamily As String = GetRegistryFontFamily(msg)
            Dim fontSize As Single = Convert.ToSingle(GetRegistryFontSize(msg))
            Dim fontStyle As FontStyle = [Enum].Parse(GetType(FontStyle), GetRegistryFontStyle(msg).Replace(";"c, ","c))
            If Not ctrl.Font.FontFamily.Name = fontFamily OrElse
               Not ctrl.Font.Size = fontSize OrElse
               Not ctrl.Font.Style = fontStyle Then
                ctrl.Font = New Font(fontFamily, fontSize, fontStyle)
            End If
        End If
    End Sub
    '''<summary>Applies settings to a control from the registry.</summary>
    Public Shared Sub ApplySettings(ByVal msg As CustomControls, ByVal ctrl As RadioButton)
        ' Same steps as the Control overload, with the same compare-before-assign rule for colors
        ' and font.
        If Not ctrl Is Nothing AndAlso Not ctrl.IsDisposed Then
            'Back color:
            Dim tmpCol As Color = Color.FromArgb(GetRegistryBackColorArgb(msg))
            If Not ctrl.BackColor = tmpCol Then ctrl.BackColor = tmpCol

            'Fore color:
            tmpCol = Color.FromArgb(GetRegistryForeColorArgb(msg))
            If Not ctrl.ForeColor = tmpCol Then ctrl.ForeColor = tmpCol

            'Font
            Dim fontFamily As String = GetRegistryFontFamily(msg)
            Dim fontSize As Single = Convert.ToSingle(GetRegistryFontSize(msg))
            Dim fontStyle As FontStyle = [Enum].Parse(GetType(FontStyle), GetRegistryFontStyle(msg).Replace(";"c, ","c))
            If Not ctrl.Font.FontFamily.Name = fontFamily OrElse
               Not ctrl.Font.Size = fontSize OrElse
               Not ctrl.Font.Style = fontStyle Then
                ctrl.Font = New Font(fontFamily, fontSize, fontStyle)
            End If
        End If
    End Sub
    '''<summary>Applies settings to a control from the registry.</summary>
    Public Shared Sub ApplySettings(ByVal msg As TextBoxStates, ByVal ctrl As TextBox)
        ' Text boxes get colors only, with no font. Any color with alpha 0, such as
        ' Color.Transparent, is skipped, so a transparent value never replaces the current color.
        ' By default a WinForms TextBox does not accept a transparent BackColor.
        If Not ctrl Is Nothing AndAlso Not ctrl.IsDisposed Then
            'Back color:
            Dim tmpCol As Color = Color.FromArgb(GetRegistryBackColorArgb(msg))
            If Not ctrl.BackColor = tmpCol AndAlso Not tmpCol.IsEmpty AndAlso Not tmpCol = Color.Transparent AndAlso Not tmpCol.A = 0 Then ctrl.BackColor = tmpCol

            'Fore color:
            tmpCol = Color.FromArgb(GetRegistryForeColorArgb(msg))
            If Not ctrl.ForeColor = tmpCol AndAlso Not tmpCol.IsEmpty AndAlso Not tmpCol = Color.Transparent AndAlso Not tmpCol.A = 0 Then ctrl.ForeColor = tmpCol
        End If
    End Sub

End Class
