' Copies stored appearance settings onto Windows Forms controls, WPF buttons, labels and text
' blocks, and DataGridView cell styles, and resolves the text shown for each button, prompt and
' label message. Each ApplySettings overload reads text through GetText and reads position, size,
' colours and font through the GetRegistry helpers. The Windows Forms overloads assign most values
' only when they differ from the current ones, while the WPF overloads assign colours and font
' every time. Main.g_ActiveLocalization is shared state: GetText passes it on to pick localized
' text, and the Windows Forms overloads use it to set right-to-left layout. Further helpers map
' label messages to display states, load arrow images for the next and previous buttons, and scale
' font sizes from the primary screen height.
Imports System.Drawing
Imports System.Windows.Forms

Partial Public Class GlobalMessages

    ''' <summary>
    ''' Same deal as with Buttons, see there.
    ''' </summary>
    Public Shared Sub ApplySettings(ByVal msg As ButtonMessages, ByVal ctrl As Windows.Forms.Control, Optional ByVal setText As Boolean = True)
        ' A missing or disposed control is left untouched and nothing is read.
        If ctrl Is Nothing OrElse ctrl.IsDisposed Then Exit Sub

        Dim prevColour As Color
        Dim fontName As String
        Dim fontSize As Single
        Dim fontStyle As FontStyle
        ' Stays Nothing when setText is False. The image check near the end then sees blank text,
        ' so the NextForward and PreviousBackward buttons still get their arrow image.
        Dim textContent As String = Nothing

        ' Left, Top, Width, Height
        Dim reg_left As Integer? = GetRegistryLeft(msg)
        Dim reg_top As Integer? = GetRegistryTop(msg)
        Dim reg_width As Integer? = GetRegistryWidth(msg)
        Dim reg_height As Integer? = GetRegistryHeight(msg)

        ' Text
        If setText Then
            textContent = GetText(msg)
            ' Text is assigned only when it differs from the current text.
            If ctrl.Text <> textContent Then ctrl.Text = textContent
        End If

        ' Left, Top, Width, Height    
        If reg_left IsNot Nothing Then ctrl.Left = reg_left
        If reg_top IsNot Nothing Then ctrl.Top = reg_top
        If reg_width IsNot Nothing Then ctrl.Width = reg_width
        If reg_height IsNot Nothing Then ctrl.Height = reg_height

        ' Colours
        prevColour = Color.FromArgb(GetRegistryBackColorArgb(msg))
        If ctrl.BackColor <> prevColour Then ctrl.BackColor = prevColour
        prevColour = Color.FromArgb(GetRegistryForeColorArgb(msg))
        If ctrl.ForeColor <> prevColour Then ctrl.ForeColor = prevColour

        ' Right-to-left layout follows the active localization's RightToLeft flag, and falls back
        ' to No when there is no active localization.
        If Main.g_ActiveLocalization IsNot Nothing Then
            ctrl.RightToLeft = If(Main.g_ActiveLocalization.RightToLeft, System.Windows.Forms.RightToLeft.Yes, System.Windows.Forms.RightToLeft.No)
        Else
            ctrl.RightToLeft = System.Windows.Forms.RightToLeft.No
        End If

        ' Images on custom buttons (next, previous screens)
        If TypeOf (ctrl) Is Button AndAlso (reg_height >= Main.g_ScreenHeight * 0.8) AndAlso (reg_width >= Main.g_ScreenWidth * 0.8) Then
            ' Make sure the text won't affect the size 
            With CType(ctrl, Button)
                ' The visual-style background must be turned off before the transparent BackColor
                ' can take effect.
                .UseVisualStyleBackColor = False
                .BackColor = Color.Transparent
                .ForeColor = Color.Transparent
                .Text = ""
                .FlatStyle = FlatStyle.Flat
                .FlatAppearance.BorderSize = 0
                .FlatAppearance.MouseOverBackColor = Color.Transparent
                ' Height and width are set again after the text is cleared, so the button ends at
                ' its stored size.
                .Height = reg_height
                .Width = reg_width
            End With
            ' Returning here skips both the font step and the arrow-image step for these buttons.
            Exit Sub
        End If

        'Font family
        fontName = GetRegistryFontFamily(msg, False)

        'Font size
        fontSize = Convert.ToSingle(GetRegistryFontSize(msg))
        ' The stored style separates flags with semicolons. Enum.Parse accepts comma-separated
        ' flag names, so "Bold;Italic" becomes "Bold,Italic", which is Bold Or Italic. An unknown
        ' name makes Enum.Parse throw.
        fontStyle = [Enum].Parse(GetType(FontStyle), GetRegistryFontStyle(msg).Replace(";"c, ","c))


        ' A new Font is created only when the family name, size or style differ, which avoids
        ' replacing an equal font. The size is taken as pixels here, not points.
        If ctrl.Font.FontFamily.Name <> fontName OrElse
           ctrl.Font.Size <> fontSize OrElse
           ctrl.Font.Style <> fontStyle Then
            ctrl.Font = New Font(fontName, fontSize, fontStyle, GraphicsUnit.Pixel)
        End If

        ' Every Button that reaches this point is made flat, and its border colour matches its
        ' back colour so no border shows.
        If TypeOf (ctrl) Is Button Then
            With CType(ctrl, Button)
                .FlatStyle = FlatStyle.Flat
                .FlatAppearance.BorderSize = 0
                .FlatAppearance.BorderColor = .BackColor
            End With
        End If

        ' An arrow image is loaded only for the two arrow messages whose text is blank or
        ' whitespace. Any other text leaves the Image property as it was.
        If (msg = ButtonMessages.NextForward OrElse msg = ButtonMessages.PreviousBackward) AndAlso
           String.IsNullOrEmpty(textContent?.Trim) Then

            ' Load image if necessary
            CType(ctrl, Button).Image = GetBtnDefaultImage(msg)

        End If

    End Sub

    ''' <summary>
    ''' Same deal as with Buttons, see there.
    ''' </summary>
    Public Shared Sub ApplySettings(ByVal msg As ButtonMessages, ByVal ctrl As System.Windows.Controls.Button, Optional ByVal setText As Boolean = True)
        ' The WPF overload has no disposed check and reads the stored position and size. The
        ' values are then converted to WPF types and applied unconditionally.
        If ctrl Is Nothing Then Exit Sub

        Dim prevColour As Color
        Dim prevColourWPF As System.Windows.Media.Color
        Dim prevBrushColour As System.Windows.Media.SolidColorBrush
        Dim reg_left As Integer? = GetRegistryLeft(msg)
        Dim reg_top As Integer? = GetRegistryTop(msg)
        Dim reg_width As Integer? = GetRegistryWidth(msg)
        Dim reg_height As Integer? = GetRegistryHeight(msg)
        Dim fontName As String

        ' Text
        If setText Then
            Dim reg_text As String = GetText(msg)
            ' The text goes into Content, replacing whatever Content held, whenever it differs.
            If ctrl.Content <> reg_text Then ctrl.Content = reg_text
        End If

        ' Colours
        prevColour = Color.FromArgb(GetRegistryBackColorArgb(msg))
        ' The System.Drawing colour is rebuilt as a WPF colour channel by channel. A new
        ' SolidColorBrush is created and assigned on every call.
        prevColourWPF = System.Windows.Media.Color.FromArgb(prevColour.A, prevColour.R, prevColour.G, prevColour.B)
        prevBrushColour = New System.Windows.Media.SolidColorBrush(prevColourWPF)
        ctrl.Background = prevBrushColour

        prevColour = Color.FromArgb(GetRegistryForeColorArgb(msg))
        prevColourWPF = System.Windows.Media.Color.FromArgb(prevColour.A, prevColour.R, prevColour.G, prevColour.B)
        prevBrushColour = New System.Windows.Media.SolidColorBrush(prevColourWPF)
        ctrl.Foreground = prevBrushColour

        'Font family
        fontName = GetRegistryFontFamily(msg, False)
        ' The family is built straight from the stored name, with the default second argument
        ' replaced by False as in the Windows Forms button overload.
        ctrl.FontFamily = New System.Windows.Media.FontFamily(fontName)

        'Font style
        Select Case CType([Enum].Parse(GetType(System.Drawing.FontStyle), GetRegistryFontStyle(msg).Replace(";"c, ","c)), System.Drawing.FontStyle)
            Case FontStyle.Bold
                ctrl.FontWeight = System.Windows.FontWeights.Bold
            Case FontStyle.Italic
                ctrl.FontStyle = System.Windows.FontStyles.Italic
        End Select

        'Font size
        ctrl.FontSize = Convert.ToDouble(GetRegistryFontSize(msg))

    End Sub

    ''' <summary>
    ''' Same deal as with Labels, see there.
    ''' </summary>
    Public Shared Sub ApplySettings(ByVal msg As LabelMessages, ByVal ctrl As System.Windows.Controls.Label, Optional ByVal setText As Boolean = True)
        ' Same steps as the WPF button overload, except that the font family is requested with the
        ' default second argument.
        If ctrl Is Nothing Then Exit Sub

        Dim prevColour As Color
        Dim prevColourWPF As System.Windows.Media.Color
        Dim prevBrushColour As System.Windows.Media.SolidColorBrush
        Dim reg_left As Integer? = GetRegistryLeft(msg)
        Dim reg_top As Integer? = GetRegistryTop(msg)
        Dim reg_width As Integer? = GetRegistryWidth(msg)
        Dim reg_height As Integer? = GetRegistryHeight(msg)
        Dim fontName As String

        ' Text
        If setText Then
            Dim reg_text As String = GetText(msg)
            If ctrl.Content <> reg_text Then ctrl.Content = reg_text
        End If

        ' Colours
        prevColour = Color.FromArgb(GetRegistryBackColorArgb(msg))
        prevColourWPF = System.Windows.Media.Color.FromArgb(prevColour.A, prevColour.R, prevColour.G, prevColour.B)
        prevBrushColour = New System.Windows.Media.SolidColorBrush(prevColourWPF)
        ctrl.Background = prevBrushColour

        prevColour = Color.FromArgb(GetRegistryForeColorArgb(msg))
        prevColourWPF = System.Windows.Media.Color.FromArgb(prevColour.A, prevColour.R, prevColour.G, prevColour.B)
        prevBrushColour = New System.Windows.Media.SolidColorBrush(prevColourWPF)
        ctrl.Foreground = prevBrushColour

        'Font family
        fontName = GetRegistryFontFamily(msg)

        ctrl.FontFamily = New System.Windows.Media.FontFamily(fontName)

        'Font style
        Select Case CType([Enum].Parse(GetType(System.Drawing.FontStyle), GetRegistryFontStyle(msg).Replace(";"c, ","c)), System.Drawing.FontStyle)
            Case FontStyle.Bold
                ctrl.FontWeight = System.Windows.FontWeights.Bold
            Case FontStyle.Italic
                ctrl.FontStyle = System.Windows.FontStyles.Italic
        End Select

        'Font size
        ctrl.FontSize = Convert.ToDouble(GetRegistryFontSize(msg))
    End Sub

    ''' <summary>
    ''' Same deal as with TextBlocks, see there.
    ''' </summary>
    Public Shared Sub ApplySettings(ByVal msg As LabelMessages, ByVal ctrl As System.Windows.Controls.TextBlock, Optional ByVal setText As Boolean = True)
        ' Same steps as the WPF Label overload, but a TextBlock takes its text through the Text
        ' property rather than Content.
        If ctrl Is Nothing Then Exit Sub

        Dim prevColour As Color
        Dim prevColourWPF As System.Windows.Media.Color
        Dim prevBrushColour As System.Windows.Media.SolidColorBrush
        Dim reg_left As Integer? = GetRegistryLeft(msg)
        Dim reg_top As Integer? = GetRegistryTop(msg)
        Dim reg_width As Integer? = GetRegistryWidth(msg)
        Dim reg_height As Integer? = GetRegistryHeight(msg)
        Dim fontName As String

        ' Text
        If setText Then
            Dim reg_text As String = GetText(msg)
            If ctrl.Text <> reg_text Then ctrl.Text = reg_text
        End If


        ' Colours
        prevColour = Color.FromArgb(GetRegistryBackColorArgb(msg))
        prevColourWPF = System.Windows.Media.Color.FromArgb(prevColour.A, prevColour.R, prevColour.G, prevColour.B)
        prevBrushColour = New System.Windows.Media.SolidColorBrush(prevColourWPF)
        ctrl.Background = prevBrushColour

        prevColour = Color.FromArgb(GetRegistryForeColorArgb(msg))
        prevColourWPF = System.Windows.Media.Color.FromArgb(prevColour.A, prevColour.R, prevColour.G, prevColour.B)
        prevBrushColour = New System.Windows.Media.SolidColorBrush(prevColourWPF)
        ctrl.Foreground = prevBrushColour

        'Font family
        fontName = GetRegistryFontFamily(msg)

        ctrl.FontFamily = New System.Windows.Media.FontFamily(fontName)

        'Font style
        Select Case CType([Enum].Parse(GetType(System.Drawing.FontStyle), GetRegistryFontStyle(msg).Replace(";"c, ","c)), System.Drawing.FontStyle)
            Case FontStyle.Bold
                ctrl.FontWeight = System.Windows.FontWeights.Bold
            Case FontStyle.Italic
                ctrl.FontStyle = System.Windows.FontStyles.Italic
        End Select

        'Font size
        ctrl.FontSize = Convert.ToDouble(GetRegistryFontSize(msg))
    End Sub

    ''' <summary>
    ''' Given a control and the relevant Label message, apply
    ''' LabelText, LabelBackColor(Argb), LabelForeColor(Argb), (Registry)LabelFontFamily, LabelFontSize,
    ''' LabelLeft, LabelTop, LabelWidth and LabelHeight.
    ''' </summary>
    Public Shared Sub ApplySettings(ByVal msg As LabelMessages, ByVal ctrl As Windows.Forms.Label, Optional setText As Boolean = True)
        ' Windows Forms labels get text, position, size, colours, right-to-left layout and font.
        ' Unlike buttons, they have no full-screen or image handling.
        If ctrl Is Nothing OrElse ctrl.IsDisposed Then Exit Sub

        Dim prevColor As Color
        Dim fontName As String
        Dim fontSize As Single
        Dim fontStyle As FontStyle
        Dim textContent As String = Nothing


        ' Left, Top, Width, Height
        Dim reg_left As Integer? = GetRegistryLeft(msg)
        Dim reg_top As Integer? = GetRegistryTop(msg)
        Dim reg_width As Integer? = GetRegistryWidth(msg)
        Dim reg_height As Integer? = GetRegistryHeight(msg)

        ' Text
        If setText Then
            textContent = GetText(msg)
            If ctrl.Text <> textContent Then ctrl.Text = textContent
        End If

        ' Left, Top, Width, Height    
        If reg_left IsNot Nothing Then ctrl.Left = reg_left
        If reg_top IsNot Nothing Then ctrl.Top = reg_top
        If reg_width IsNot Nothing Then ctrl.Width = reg_width
        If reg_height IsNot Nothing Then ctrl.Height = reg_height


        'Colours
        prevColor = Color.FromArgb(GetRegistryBackColorArgb(msg))
        If ctrl.BackColor <> prevColor Then ctrl.BackColor = prevColor
        prevColor = Color.FromArgb(GetRegistryForeColorArgb(msg))
        If ctrl.ForeColor <> prevColor Then ctrl.ForeColor = prevColor

        If Main.g_ActiveLocalization IsNot Nothing Then
            ctrl.RightToLeft = If(Main.g_ActiveLocalization.RightToLeft, System.Windows.Forms.RightToLeft.Yes, System.Windows.Forms.RightToLeft.No)
        Else
            ctrl.RightToLeft = System.Windows.Forms.RightToLeft.No
        End If

        'Font family
        fontName = GetRegistryFontFamily(msg)

        'Font size
        fontSize = Convert.ToSingle(GetRegistryFontSize(msg))
        ' Semicolons become commas so Enum.Parse can combine the flag names, as in the button
        ' overload.
        fontStyle = [Enum].Parse(GetType(FontStyle), GetRegistryFontStyle(msg).Replace(";"c, ","c))

        If ctrl.Font.FontFamily.Name <> fontName OrElse
           ctrl.Font.Size <> fontSize OrElse
           ctrl.Font.Style <> fontStyle Then
            ' Only these three messages get a font measured in pixels. Every other label uses the
            ' Font constructor without a unit, which measures size in points, so the same stored
            ' number renders larger.
            If msg = LabelMessages.WelcomeFullName OrElse
               msg = LabelMessages.StatusLabels OrElse
               msg = LabelMessages.LastUpdatedOn Then
                ctrl.Font = New Font(fontName, fontSize, fontStyle, GraphicsUnit.Pixel)
            Else
                ctrl.Font = New Font(fontName, fontSize, fontStyle)
            End If
        End If

    End Sub

    ''' <summary>
    ''' Given a control style and the relevant Label message, apply
    ''' LabelBackColor(Argb), LabelForeColor(Argb), (Registry)LabelFontFamily, LabelFontSize and LabelFontStyle.
    ''' </summary>
    Public Shared Sub ApplySettings(ByVal msg As LabelMessages, ByVal ctrl As Windows.Forms.DataGridViewCellStyle)
        ' A cell style has no text, position or size, so only colours and font are applied.
        If ctrl Is Nothing Then Exit Sub

        Dim prevColor As Color
        Dim fontName As String
        Dim fontSize As Single
        Dim fontStyle As FontStyle
        Dim fontStyleString As String

        'Colours
        prevColor = Color.FromArgb(GetRegistryBackColorArgb(msg))
        If ctrl.BackColor <> prevColor Then ctrl.BackColor = prevColor
        prevColor = Color.FromArgb(GetRegistryForeColorArgb(msg))
        If ctrl.ForeColor <> prevColor Then ctrl.ForeColor = prevColor

        'Font family
        fontName = GetRegistryFontFamily(msg)

        'Font size
        fontSize = Convert.ToSingle(GetRegistryFontSize(msg))
        fontStyleString = GetRegistryFontStyle(msg)
        fontStyle = [Enum].Parse(GetType(FontStyle), fontStyleString.Replace(";"c, ","c))
        ' The font is updated only when the style already has one. A style whose Font is Nothing
        ' keeps Nothing, and the stored font is not applied.
        If Not ctrl.Font Is Nothing Then
            If ctrl.Font.FontFamily.Name <> fontName OrElse
               ctrl.Font.Size <> fontSize OrElse
               ctrl.Font.Style <> fontStyle Then
                ctrl.Font = New Font(fontName, fontSize, fontStyle)
            End If
        End If

    End Sub

    ''' <summary>
    ''' Given a Button message, retrieves its localized text. If there is none, the text of the
    ''' general Back, Next or Search button is used for the guest screens, otherwise the default text.
    ''' Literal \r\n sequences are turned into line breaks.
    ''' </summary>
    Public Shared Function GetText(ByVal msg As ButtonMessages) As String
        ' Looks up the text for the active localization first. A null or empty result triggers the
        ' fallbacks below.
        Dim base As String = GetLocalizedRegistryText(msg, Main.g_ActiveLocalization)

        If String.IsNullOrEmpty(base) Then
            Select Case msg
                ' The guest-screen back buttons fall back to the general Back text. That recursive
                ' call applies its own default and line-break handling.
                Case ButtonMessages.GuestLoginInBack, ButtonMessages.GuestSignInBack, ButtonMessages.GuestCompanyBack,
                     ButtonMessages.GuestToSeeBack, ButtonMessages.GuestToSeeButtonOptionBack, ButtonMessages.GuestDateTimeFieldBack,
                     ButtonMessages.GuestTextFieldBack, ButtonMessages.GuestNumericFieldBack, ButtonMessages.GuestOptionButtonFieldBack,
                     ButtonMessages.GuestOptionListFieldBack, ButtonMessages.GuestRadioButtonFieldBack, ButtonMessages.GuestSignatureFieldBack,
                     ButtonMessages.GuestTakePictureBack, ButtonMessages.GuestConfirmBack, ButtonMessages.GuestAssignIDBack,
                     ButtonMessages.GuestDocumentViewerBack
                    base = GetText(ButtonMessages.Back)
                Case ButtonMessages.GuestSignInNext, ButtonMessages.GuestCompanyNext, ButtonMessages.GuestToSeeNext,
                     ButtonMessages.GuestToSeeButtonOptionNext, ButtonMessages.GuestDateTimeFieldNext, ButtonMessages.GuestTextFieldNext,
                     ButtonMessages.GuestNumericFieldNext, ButtonMessages.GuestOptionButtonFieldNext, ButtonMessages.GuestOptionListFieldNext,
                     ButtonMessages.GuestRadioButtonFieldNext, ButtonMessages.GuestSignatureFieldNext, ButtonMessages.GuestTakePictureNext,
                     ButtonMessages.GuestAssignIDNext
                    base = GetText(ButtonMessages.Next_)
                Case ButtonMessages.GuestSignInSearch, ButtonMessages.GuestCompanySearch
                    base = GetText(ButtonMessages.Search)
                ' Every other button with no localized text uses its default text.
                Case Else
                    base = GetDefaultText(msg)
            End Select
        End If

        ' In Visual Basic, "\r\n" is the four literal characters backslash, r, backslash, n, not a
        ' line break. RemoveEmptyEntries drops empty pieces, so "A\r\n\r\nB" becomes "A", a
        ' newline, then "B", and the blank line collapses.
        Dim parts As String() = base.Split(New String() {"\r\n"}, StringSplitOptions.RemoveEmptyEntries)

        ' The text is rebuilt only when there is more than one piece. "Sign\r\nIn" becomes "Sign"
        ' + NewLine + "In". "\r\nA" yields the single piece "A", so the original string is kept,
        ' literal sequence included.
        If parts.Length > 1 Then
            For i As Integer = 0 To parts.Length - 1
                If i = 0 Then
                    base = parts(i)
                Else
                    base = base & Environment.NewLine & parts(i)
                End If
            Next i
        End If

        Return base

    End Function

    ''' <summary>
    ''' Prompt texts fall back to the default text but get no line-break conversion.
    ''' </summary>
    Public Shared Function GetText(ByVal msg As PromptMessages) As String

        Dim base As String = GetLocalizedRegistryText(msg, Main.g_ActiveLocalization)

        If String.IsNullOrEmpty(base) Then
            base = GetDefaultText(msg)
        End If

        Return base

    End Function

    Public Shared Function GetText(ByVal msg As LabelMessages) As String
        'Verify if it's a multi line text read in the DB or coming from the defaults
        Dim base As String = GetLocalizedRegistryText(msg, Main.g_ActiveLocalization)

        ' An empty localized text counts as missing, just as Nothing does.
        If String.IsNullOrEmpty(base) Then
            base = GetDefaultText(msg)
        End If

        'The defaults with \r\n as string aren't being treated as new line characters when multiline = false.
        'This code makes sure to read all the string as new lines even in case of single line labels.
        Dim parts As String() = base.Split(New String() {"\r\n"}, StringSplitOptions.RemoveEmptyEntries)

        If parts.Length > 1 Then
            For i As Integer = 0 To parts.Length - 1
                If i = 0 Then
                    base = parts(i)
                Else
                    base = base & Environment.NewLine & parts(i)
                End If
            Next i
        End If

        ' Only this message has placeholders. "{GuestName_upper}" is replaced first, then
        ' "{GuestName}", using the current user's GuestName from Main.o.
        If msg = LabelMessages.YouAreSigningOut Then
            base = base.Replace("{GuestName_upper}", Main.o.CurrentUser.GuestName.ToUpper)
            base = base.Replace("{GuestName}", Main.o.CurrentUser.GuestName)
        End If

        Return base
    End Function

    ''' <summary>
    ''' Sorts label messages into display states: validation and failure messages give Error_, three
    ''' progress messages give Success, one gives Hyperlink, and all the rest give Default_.
    ''' </summary>
    Public Shared Function GetLabelState(msg As LabelMessages) As LabelStates
        Select Case msg
            Case LabelMessages.EnterAnswerBeforeContinuing, LabelMessages.ReadWholeDocument,
                LabelMessages.EnterNameBeforeContinuing, LabelMessages.EnterNameBeforeSearching,
                LabelMessages.InvalidActivationCodeEntered, LabelMessages.InvalidValue,
                LabelMessages.NoResultsFoundTryDifferentName, LabelMessages.PleaseSign,
                LabelMessages.ErrorPleaseTakePicture, LabelMessages.FixWebcam, LabelMessages.SetupWebcam,
                LabelMessages.WaitForWebcam, LabelMessages.SelectNameBeforeContinuing,
                LabelMessages.SelectOptionBeforeContinuing, LabelMessages.SorryIDCannotBeBlankPleaseEnterAValidID,
                LabelMessages.SorryLocalLoginsToThisDeviceHaveBeenDisabled, LabelMessages.SorryPINCannotBeBlankPleaseEnterAValidPIN,
                LabelMessages.SorryThatIDIsNotValid, LabelMessages.SorryThatIDAndOrPINIsNotValid,
                LabelMessages.SorryThatPINIsNotValid, LabelMessages.SorryYourAuthenticationHasFailedPleaseTryAgain,
                LabelMessages.SorryYourCustomStatusButtonHasNotBeenConfiguredPleaseContactYourEIOBoardAdministrator,
                LabelMessages.UnableToConnectToTheServerPleaseCheckYourConnectionSettings, LabelMessages.UserIsNotAuthorizedToLogin,
                LabelMessages.DOBMustBeTodayOrBefore, LabelMessages.ResourceUnavailable,
                LabelMessages.PleaseEnterEventTitle, LabelMessages.PleaseEnterEventHowLong,
                LabelMessages.PleaseEnterEventStartTime, LabelMessages.PleaseEnterValidDateRange,
                LabelMessages.PleaseEnterValidTimeFormat, LabelMessages.DateMustBeAfter1753,
                LabelMessages.GuestVideoMustWatchWholeVideo, LabelMessages.ConnectionInterruptionMessage,
                LabelMessages.HereToSeeSearchRequiresMoreChars, LabelMessages.SignOutSearchRequiresMoreChars, LabelMessages.InvalidTempDataReceived,
                LabelMessages.ErrorTempScannerDisconnected, LabelMessages.SpecialCharsNumbersSpacesNotAllowedInVisitorName, LabelMessages.FaceLoginError
                Return LabelStates.Error_
            Case LabelMessages.Scanning, LabelMessages.GuestSignInLoading, LabelMessages.CommunicatingWithServer
                Return LabelStates.Success
            Case LabelMessages.GuestVideoAllowSkipIfJustWatched ' New Hyperlink label style
                Return LabelStates.Hyperlink
            Case Else
                Return LabelStates.Default_
        End Select
    End Function
    ''' <summary>
    ''' Scales the arrow SVGs by screen height divided by 9000. For example, 1080 / 9000 gives 0.12.
    ''' Messages other than the two arrows return Nothing.
    ''' </summary>
    Public Shared Function GetBtnDefaultImage(ByVal msg As ButtonMessages) As Image
        Dim result As Image
        Dim sizeFactor As Double = Main.g_ScreenHeight / 9000

        Select Case msg
            Case ButtonMessages.PreviousBackward
                Return ImageProcessor.GetSvgImageFromStream(My.Resources.angle_brackets_left_white, sizeFactor)
            Case ButtonMessages.NextForward
                Return ImageProcessor.GetSvgImageFromStream(My.Resources.angle_brackets_right_white, sizeFactor)
            Case Else
                result = Nothing
        End Select

        Return result
    End Function

    ''' <summary>
    ''' defaultHeight is the primary screen height divided by 240. At exactly 4.5 (a 1080-pixel
    ''' screen) fixed sizes are returned; otherwise the size scales with height. For a 768-pixel
    ''' screen, 768 / 240 = 3.2, so WelcomeFullName gets CInt(36.608) = "37". Messages without a
    ''' case return Nothing.
    ''' </summary>
    Public Shared Function GetLabelFontSizeByResolution(ByVal msg As LabelMessages) As String
        'get the width of the default resolution for the control
        Dim defaultWidth = Screen.PrimaryScreen.Bounds.Width / 320
        Dim defaultHeight = Screen.PrimaryScreen.Bounds.Height / 240
        Select Case msg
            Case LabelMessages.WelcomeFullName
                Return If(defaultHeight = 4.5, "65", CInt(defaultHeight * 11.44).ToString())
            Case LabelMessages.LastUpdatedOn
                Return If(defaultHeight = 4.5, "35", CInt(defaultHeight * 5.77).ToString())
            Case LabelMessages.StatusLabels
                ' The floor of 16 applies only off the 4.5 case. At 3.2, 3.2 * 8.11 = 25.95, which
                ' rounds to 26 and is above the floor.
                Return If(defaultHeight = 4.5, "50", Math.Max(16, CInt(defaultHeight * 8.11)).ToString())
            Case LabelMessages.CommentText
                Return If(defaultHeight = 4.5, "28", CInt(defaultHeight * 4.22).ToString())
            Case LabelMessages.Comment, LabelMessages.Customer, LabelMessages.Location, LabelMessages.ReturnTime
                ' At a height of 768, 3.2 * 2.88 = 9.216, which rounds to 9, so Math.Max raises it
                ' to "16".
                Return If(defaultHeight = 4.5, "22", Math.Max(16, CInt(defaultHeight * 2.88)).ToString()) 'account for minimum size
        End Select
        Return Nothing
    End Function

    ''' <summary>
    ''' Sizes for the listed buttons follow the same height-based scale as the labels. The fixed
    ''' "40" at 4.5 is not the formula's value there, which would be CInt(21.96) = 22.
    ''' </summary>
    Public Shared Function GetBtnFontSizeByResolution(ByVal msg As ButtonMessages) As String
        'get the width of the default resolution for the control
        Dim defaultWidth = Screen.PrimaryScreen.Bounds.Width / 320
        Dim defaultHeight = Screen.PrimaryScreen.Bounds.Height / 240
        Select Case msg
            Case ButtonMessages.Cancel, ButtonMessages.DateTimePickerSave,
                    ButtonMessages.Logoff, ButtonMessages.ReturningButtons, ButtonMessages.StatusButtons,
                ButtonMessages.Timesheet, ButtonMessages.Notes, ButtonMessages.Update
                ' At a height of 768, 3.2 * 4.88 = 15.616, which rounds to 16, exactly the floor.
                Return If(defaultHeight = 4.5, "40", Math.Max(16, CInt(defaultHeight * 4.88)).ToString())
        End Select
        Return Nothing
    End Function

    ''' <summary>
    ''' Only the StatusList control has a size. With a 720-pixel screen, 720 / 240 = 3 and 3 * 8.88
    ''' = 26.64, which gives "27". Any other control returns Nothing.
    ''' </summary>
    Public Shared Function GetCtrlFontSizeByResolution(ByVal ctrl As Controls) As String
        'get the width of the default resolution for the control
        Dim defaultWidth = Screen.PrimaryScreen.Bounds.Width / 320
        Dim defaultHeight = Screen.PrimaryScreen.Bounds.Height / 240
        Select Case ctrl
            Case Controls.StatusList
                Return If(defaultHeight = 4.5, "40", CInt(defaultHeight * 8.88).ToString())
        End Select
        Return Nothing
    End Function

    ''' <summary>
    ''' Background identifiers are numbered contiguously from 0 to 22.
    ''' </summary>
    Public Enum Backgrounds
        None = 0
        EmployeeLogin = 1
        GuestWelcome = 2
        GuestQuestion = 3
        GuestConfirmation = 4
        GuestLabeling = 5
        GuestSignOut = 6
        MainScreen = 7
        Statusboard = 8
        StatusboardDetails = 9
        UserLogin = 10
        LeftBottomLogo = 11
        RightBottomLogo = 12
        Lock = 13
        MeetingRoomDisplay = 14
        MeetingRoomLogo = 15
        CancelSignIn = 16
        Question2 = 17
        Question3 = 18
        Question4 = 19
        Question5 = 20
        LanguageSelect = 21
        FingerPrint = 22
        ''' <summary>
        ''' COUNT is one past the last value, so it equals the number of entries above only while
        ''' the values stay contiguous from zero.
        ''' </summary>
        COUNT = 23
    End Enum

End Class
