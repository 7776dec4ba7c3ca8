' Stores per-label and per-button display settings (text, font family, style and size, colors,
' position and size) as named values under the application's HKEY_CURRENT_USER registry key. Each
' value name is a fixed prefix followed by the enum member's name. Every getter reads the stored
' value, and when it is absent or unusable it falls back to a matching Default helper, so callers
' always get an effective setting. Every setter first calls the matching getter and writes only
' when the effective value differs, which keeps unchanged defaults out of the registry. Localized
' text lives under a per-locale Localization subkey and falls back to the unlocalized text.
Imports DAEIOBoard
Imports Microsoft.Win32

Partial Public Class GlobalMessages

    ''' <summary>
    ''' Prompt text for a locale is stored under the Localization subkey named by the locale
    ''' identifier, with a "Prompt" prefix. A Nothing locale routes to the unlocalized setter
    ''' instead. The write is skipped when the current localized text already equals value, so
    ''' storing a string identical to the inherited base text adds no locale entry.
    ''' </summary>
    Public Shared Sub SetLocalizedRegistryText(ByVal msg As PromptMessages, ByVal value As String, ByVal locale As BasicData.BDLocale)
        If (locale Is Nothing) Then
            SetRegistryText(msg, value)
        Else
            If GetLocalizedRegistryText(msg, locale) <> value Then
                Registry.SetValue("HKEY_CURRENT_USER\Software\Sytaria\EIOBoardKiosk\Localization\" & locale.localeIdentifier(), "Prompt" & msg.ToString, Convert.ToString(value))
            End If
        End If
    End Sub


    Public Shared Function GetRegistryText(ByVal msg As LabelMessages) As String
        ' A missing value name yields String.Empty through the default argument. If the key itself
        ' is missing, GetValue returns Nothing and Convert.ToString turns that into an empty
        ' string, so callers never receive Nothing.
        Return Convert.ToString(Registry.GetValue("HKEY_CURRENT_USER\Software\Sytaria\EIOBoardKiosk", "Label" & msg.ToString, String.Empty))
    End Function
    Public Shared Sub SetRegistryText(ByVal msg As LabelMessages, ByVal value As String)
        ' The comparison is against the effective text, so setting an empty string when nothing is
        ' stored writes nothing.
        If GetRegistryText(msg) <> value Then
            Registry.SetValue("HKEY_CURRENT_USER\Software\Sytaria\EIOBoardKiosk", "Label" & msg.ToString, Convert.ToString(value))
        End If
    End Sub

    Public Shared Function GetLocalizedRegistryText(ByVal msg As LabelMessages, ByVal locale As BasicData.BDLocale) As String
        If (locale IsNot Nothing) Then
            ' There are two fallbacks to the base text. The GetValue default covers a missing
            ' value name inside an existing locale subkey. The If coalesce covers a missing
            ' subkey, where GetValue returns Nothing rather than the default. Example: the locale
            ' subkey is absent and base text "Exit" is stored, so the result is "Exit".
            Return Convert.ToString(If(Registry.GetValue("HKEY_CURRENT_USER\Software\Sytaria\EIOBoardKiosk\Localization\" & locale.localeIdentifier(), "Label" & msg.ToString, GetRegistryText(msg)), GetRegistryText(msg)))
        End If
        Return GetRegistryText(msg)
    End Function
    ''' <summary>
    ''' Label counterpart of the prompt setter. A Nothing locale writes the base "Label" value,
    ''' while any other locale writes under its Localization subkey only when the effective
    ''' localized text differs.
    ''' </summary>
    Public Shared Sub SetLocalizedRegistryText(ByVal msg As LabelMessages, ByVal value As String, ByVal locale As BasicData.BDLocale)
        If (locale Is Nothing) Then
            SetRegistryText(msg, value)
        Else
            If GetLocalizedRegistryText(msg, locale) <> value Then
                Registry.SetValue("HKEY_CURRENT_USER\Software\Sytaria\EIOBoardKiosk\Localization\" & locale.localeIdentifier(), "Label" & msg.ToString, Convert.ToString(value))
            End If
        End If
    End Sub

#Region "Labels"
    ''' <summary>
    ''' return FontFamily Name from registry
    ''' </summary>
    Public Shared Function GetRegistryFontFamily(ByVal msg As LabelMessages) As String
        ' Nothing is used as the default so that an absent value drops into the built-in family
        ' below, the same as a blank or whitespace one.
        Dim fontFamily As String = CStr(Registry.GetValue("HKEY_CURRENT_USER\Software\Sytaria\EIOBoardKiosk", "LabelFontFamily" & msg.ToString, Nothing))
        If (String.IsNullOrWhiteSpace(fontFamily)) Then
            ' WelcomeFullName gets a heavier family than every other label. These choices match
            ' GetDefaultFontFamily.
            If (msg = LabelMessages.WelcomeFullName) Then
                Return "Muli Black"
            Else
                Return "Muli"
            End If
        End If
        Return fontFamily
    End Function
    Public Shared Sub SetRegistryFontFamily(ByVal msg As LabelMessages, ByVal value As String)
        ' Setting the family a label would get by default anyway writes nothing, so the label
        ' keeps following the built-in default.
        If GetRegistryFontFamily(msg) <> value Then
            Registry.SetValue("HKEY_CURRENT_USER\Software\Sytaria\EIOBoardKiosk", "LabelFontFamily" & msg.ToString, Convert.ToString(value))
        End If
    End Sub

    ''' <summary>
    ''' Get font FontStyle_ style from registry
    ''' </summary>
    Public Shared Function GetRegistryFontStyle(ByVal msg As LabelMessages) As String
        ' Styles travel as the FontStyle enum name string, for example "Bold". A blank or missing
        ' value takes the fallback below.
        Dim fontStyle As String = CStr(Registry.GetValue("HKEY_CURRENT_USER\Software\Sytaria\EIOBoardKiosk", "LabelFontStyle" & msg.ToString, Nothing))
        If (String.IsNullOrWhiteSpace(fontStyle)) Then
            ' WelcomeFullName and StatusLabels default to bold without consulting
            ' GetDefaultFontStyle. All other labels use that helper.
            If (msg = LabelMessages.WelcomeFullName OrElse (msg = LabelMessages.StatusLabels)) Then
                Return Drawing.FontStyle.Bold.ToString
            Else
                Return GetDefaultFontStyle(msg)
            End If
        End If
        Return fontStyle
    End Function
    Public Shared Sub SetRegistryFontStyle(ByVal msg As LabelMessages, ByVal value As String)
        If GetRegistryFontStyle(msg) <> value Then
            Registry.SetValue("HKEY_CURRENT_USER\Software\Sytaria\EIOBoardKiosk", "LabelFontStyle" & msg.ToString, Convert.ToString(value))
        End If
    End Sub


    Public Shared Function GetRegistryFontSize(ByVal msg As LabelMessages) As String
        Dim fontsize As String = CStr(Registry.GetValue("HKEY_CURRENT_USER\Software\Sytaria\EIOBoardKiosk", "LabelFontSize" & msg.ToString, Nothing))
        ' With nothing stored, WelcomeFullName, StatusLabels, Comment, Customer and Location take
        ' their size straight from GetLabelFontSizeByResolution. Other labels go through
        ' GetDefaultFontSize, which can still reach that helper, for example for CommentText,
        ' LastUpdatedOn and ReturnTime.
        If (String.IsNullOrWhiteSpace(fontsize)) Then
            If (msg = LabelMessages.WelcomeFullName) Then
                Return GetLabelFontSizeByResolution(msg)
            ElseIf msg = LabelMessages.StatusLabels Then
                Return GetLabelFontSizeByResolution(msg)
            Else
                Select Case msg
                    Case LabelMessages.Comment, LabelMessages.Customer, LabelMessages.Location
                        Return GetLabelFontSizeByResolution(msg)
                    Case Else
                        Return GetDefaultFontSize(msg)
                End Select
            End If
        Else
            Return fontsize
        End If

    End Function


    ''' <summary>
    ''' Sizes are returned as strings to match how they are stored in the registry. Example:
    ''' ClockLabel and any unlisted label get "16", and YourInformation gets "48". The listed layout
    ''' labels defer to GetLabelFontSizeByResolution.
    ''' </summary>
    Public Shared Function GetDefaultFontSize(ByVal msg As LabelMessages) As String
        Select Case msg
            Case LabelMessages.ClockLabel
                Return "16"
            Case LabelMessages.VisitorConfirmationLabel
                Return "18"
            Case LabelMessages.YourInformation, LabelMessages.YouAreSigningOut
                Return "48"
            Case LabelMessages.Comment, LabelMessages.CommentText, LabelMessages.Customer, LabelMessages.Location, LabelMessages.LastUpdatedOn, LabelMessages.StatusLabels, LabelMessages.WelcomeFullName, LabelMessages.ReturnTime
                Return GetLabelFontSizeByResolution(msg)
            Case Else
                Return "16"
        End Select
    End Function



    ''' <summary>
    ''' Button overload. The listed main action buttons defer to GetBtnFontSizeByResolution, and
    ''' every other button gets "16".
    ''' </summary>
    Public Shared Function GetDefaultFontSize(ByVal msg As ButtonMessages) As String
        Select Case msg
            Case ButtonMessages.DateTimePickerSave, ButtonMessages.Logoff, ButtonMessages.ReturningButtons, ButtonMessages.StatusButtons, ButtonMessages.Timesheet, ButtonMessages.Notes, ButtonMessages.Update
                Return GetBtnFontSizeByResolution(msg)
            Case Else
                Return "16"
        End Select
    End Function

    ''' <summary>
    ''' Gives the same choice as the fallback in the label GetRegistryFontFamily, so callers can get
    ''' the default without reading the registry.
    ''' </summary>
    Public Shared Function GetDefaultFontFamily(ByVal msg As LabelMessages) As String
        Select Case msg
            Case LabelMessages.WelcomeFullName
                Return "Muli Black"
            Case Else
                Return "Muli"
        End Select
    End Function


    Public Shared Sub SetRegistryFontSize(ByVal msg As LabelMessages, ByVal value As String)
        ' Because the comparison uses the effective size, including resolution-based defaults, a
        ' value equal to the current default is not written.
        If GetRegistryFontSize(msg) <> value Then
            Registry.SetValue("HKEY_CURRENT_USER\Software\Sytaria\EIOBoardKiosk", "LabelFontSize" & msg.ToString, Convert.ToString(value))
        End If
    End Sub

    Public Shared Sub SetRegistryBackColorArgb(ByVal msg As LabelMessages, ByVal value As Int32)
        ' Colors are stored as a signed 32-bit ARGB integer, so opaque colors, whose alpha is 255,
        ' appear as negative numbers.
        If (GetRegistryBackColorArgb(msg) <> value) Then
            Registry.SetValue("HKEY_CURRENT_USER\Software\Sytaria\EIOBoardKiosk", "LabelBackColorArgb" & msg.ToString, value)
        End If
    End Sub

    Public Shared Function GetRegistryBackColorArgb(ByVal msg As LabelMessages) As Int32
        Dim argb As Int32, ret As Int32
        ' The value is read through CStr and TryParse, so both numeric and string registry values
        ' are accepted. A missing value yields the default 0, which becomes "0" and parses to 0.
        ' Anything unparsable or equal to 0 falls back to GetDefaultBackColorArgb, so an ARGB of
        ' exactly 0 is never returned as a stored color.
        Dim ret2 As Boolean = Int32.TryParse(CStr(Registry.GetValue("HKEY_CURRENT_USER\Software\Sytaria\EIOBoardKiosk", "LabelBackColorArgb" & msg.ToString, 0)), ret)
        If ret2 = False OrElse ret = 0 Then
            Return GetDefaultBackColorArgb(msg)
        Else
            argb = ret
        End If
        Return argb
    End Function
    ''' <summary>
    ''' Color.FromArgb with three components has an implicit alpha of 255, so these defaults are
    ''' opaque. Unlisted labels get Color.Transparent, whose ARGB is non-zero and so passes the
    ''' getter's zero check if stored.
    ''' </summary>
    Public Shared Function GetDefaultBackColorArgb(ByVal msg As LabelMessages) As Int32
        Select Case msg
            Case LabelMessages.Available, LabelMessages.ResourceGridRowSelectedRow
                Return BasicData.BDResourceStatus.DefaultAvailableColor.ToArgb
            Case LabelMessages.InUse
                Return BasicData.BDResourceStatus.DefaultInUseColor.ToArgb
            Case LabelMessages.ReservingResource, LabelMessages.ReservingResourceEventTitle, LabelMessages.ReservingResourceEventDescription, LabelMessages.ReservingResourceEventHowLong, LabelMessages.ReservingResourceEventSelectPeople, LabelMessages.ReservingResourceEventReservedFrom, LabelMessages.ReservingResourceEventReservedUntil
                Return Color.FromArgb(142, 180, 227).ToArgb
            Case LabelMessages.ResourceName, LabelMessages.ResourceSystemTime, LabelMessages.ResourceEvent
                Return Color.FromArgb(105, 105, 105).ToArgb
            Case LabelMessages.ResourceGridRow
                Return Color.FromArgb(198, 217, 241).ToArgb
            Case LabelMessages.VisitorConfirmationLabel
                Return Color.FromArgb(240, 240, 240).ToArgb
            Case Else
                Return Color.Transparent.ToArgb
        End Select
    End Function

    ''' <summary>
    ''' Setting the color the label already shows by default writes nothing, so the label keeps
    ''' tracking the default, including state-based colors.
    ''' </summary>
    Public Shared Sub SetRegistryForeColorArgb(ByVal msg As LabelMessages, ByVal value As Int32)
        If GetRegistryForeColorArgb(msg) <> value Then
            Registry.SetValue("HKEY_CURRENT_USER\Software\Sytaria\EIOBoardKiosk", "LabelForeColorArgb" & msg.ToString, value)
        End If
    End Sub
    ''' <summary>
    ''' Specific label groups get fixed colors. WelcomeGuest gets the transparent color. Every other
    ''' label is colored by GetLabelState: red for Error_, green for Success, blue for Hyperlink,
    ''' and otherwise the system ControlText color.
    ''' </summary>
    Public Shared Function GetDefaultForeColorArgb(ByVal msg As LabelMessages) As Int32
        Select Case msg
            Case LabelMessages.ClockLabel, LabelMessages.CounterLabel, LabelMessages.PleaseSelectYourNameFromTheListBelow, LabelMessages.PleaseVerifyTheInformationBelowAndClickConfirmToContinue, LabelMessages.VisitorQuestionLabel, LabelMessages.VisitorConfirmationLabel, LabelMessages.ReservingResourceEventReservedFromlLabel, LabelMessages.ReservingResourceEventReservedUntilLabel, LabelMessages.GuestRadioButtonQuestionLabel
                Return Color.FromArgb(105, 105, 105).ToArgb
            Case LabelMessages.GuestDateTimeFieldLabelYear, LabelMessages.GuestDateTimeFieldLabelMonth, LabelMessages.GuestDateTimeFieldLabelDay
                Return Color.FromArgb(5, 38, 69).ToArgb
            Case LabelMessages.WelcomeGuest : Return Color.Transparent.ToArgb
            Case LabelMessages.ResourceName, LabelMessages.InUse, LabelMessages.ResourceSystemTime, LabelMessages.ResourceEvent, LabelMessages.ReservingResource, LabelMessages.ReservingResourceEventTitle, LabelMessages.ReservingResourceEventDescription, LabelMessages.ReservingResourceEventHowLong, LabelMessages.ReservingResourceEventSelectPeople, LabelMessages.ReservingResourceEventReservedFrom, LabelMessages.ReservingResourceEventReservedUntil
                Return Color.White.ToArgb
            Case Else
                Select Case GetLabelState(msg)
                    Case LabelStates.Error_ : Return Color.Red.ToArgb
                    Case LabelStates.Success : Return Color.Green.ToArgb
                    Case LabelStates.Hyperlink : Return Color.Blue.ToArgb
                End Select
                Return SystemColors.ControlText.ToArgb
        End Select
    End Function

    Public Shared Function GetRegistryForeColorArgb(ByVal msg As LabelMessages) As Int32
        Dim argb As Int32, ret As Int32
        ' Same parsing as the back color: a missing, unparsable or zero value resolves to
        ' GetDefaultForeColorArgb.
        Dim ret2 As Boolean = Int32.TryParse(CStr(Registry.GetValue("HKEY_CURRENT_USER\Software\Sytaria\EIOBoardKiosk", "LabelForeColorArgb" & msg.ToString, 0)), ret)
        If ret2 = False OrElse ret = 0 Then
            Return GetDefaultForeColorArgb(msg)
        Else
            argb = ret
        End If
        Return argb
    End Function

    ''' <summary>
    ''' Positions use -999999 as a stored marker for "no value", because a registry integer cannot
    ''' be null. Writing it makes the getter return the default again. Nothing is written when the
    ''' effective and requested values are both Nothing or both hold the same number. Example:
    ''' effective 120 with value Nothing writes -999999, while effective 120 with value 120 writes
    ''' nothing.
    ''' </summary>
    Public Shared Sub SetRegistryLeft(ByVal msg As LabelMessages, ByVal value As Int32?)
        Dim left As Int32? = GetRegistryLeft(msg)
        If (left.HasValue OrElse value.HasValue) Then
            If Not left.HasValue OrElse Not value.HasValue OrElse left.Value <> value.Value Then
                If Not value.HasValue Then
                    Registry.SetValue("HKEY_CURRENT_USER\Software\Sytaria\EIOBoardKiosk", "LabelLeft" & msg.ToString, CInt(-999999))
                Else
                    Registry.SetValue("HKEY_CURRENT_USER\Software\Sytaria\EIOBoardKiosk", "LabelLeft" & msg.ToString, value)
                End If
            End If
        End If
    End Sub
    Public Shared Function GetRegistryLeft(ByVal msg As LabelMessages) As Int32?
        Dim left As Int32? = Nothing, val1 As Int32? = Nothing
        ' CType to Int32? gives Nothing for a missing value. A stored -999999 is treated like a
        ' missing one and resolves to GetDefaultLeft.
        val1 = CType(Registry.GetValue("HKEY_CURRENT_USER\Software\Sytaria\EIOBoardKiosk", "LabelLeft" & msg.ToString, Nothing), Int32?)
        If (val1.HasValue) Then
            If (val1 = -999999) Then
                left = GetDefaultLeft(msg)
            Else
                left = val1
            End If
        Else
            left = GetDefaultLeft(msg)
        End If
        Return left
    End Function
    ''' <summary>
    ''' Every label resolves to Nothing here, so a cleared or unset left position comes back as
    ''' Nothing.
    ''' </summary>
    Public Shared Function GetDefaultLeft(ByVal msg As LabelMessages) As Int32?
        Select Case msg
            Case Else : Return Nothing
        End Select
    End Function

    ''' <summary>
    ''' Follows the same rules as SetRegistryLeft, with the -999999 marker stored under the
    ''' "LabelTop" prefix.
    ''' </summary>
    Public Shared Sub SetRegistryTop(ByVal msg As LabelMessages, ByVal value As Int32?)
        Dim top As Int32? = GetRegistryTop(msg)
        If (top.HasValue OrElse value.HasValue) Then
            If top.HasValue = False OrElse value.HasValue = False OrElse top.Value <> value.Value Then
                If Not value.HasValue Then
                    Registry.SetValue("HKEY_CURRENT_USER\Software\Sytaria\EIOBoardKiosk", "LabelTop" & msg.ToString, CInt(-999999))
                Else
                    Registry.SetValue("HKEY_CURRENT_USER\Software\Sytaria\EIOBoardKiosk", "LabelTop" & msg.ToString, value)
                End If
            End If
        End If
    End Sub
    Public Shared Function GetRegistryTop(ByVal msg As LabelMessages) As Int32?
        Dim top As Int32? = Nothing, val1 As Int32? = Nothing
        ' A missing value or the -999999 marker both resolve to GetDefaultTop, which returns
        ' Nothing for every label.
        val1 = CType(Registry.GetValue("HKEY_CURRENT_USER\Software\Sytaria\EIOBoardKiosk", "LabelTop" & msg.ToString, Nothing), Int32?)
        If (val1.HasValue) Then
            If (val1 = -999999) Then
                top = GetDefaultTop(msg)
            Else
                top = val1
            End If
        Else
            top = GetDefaultTop(msg)
        End If
        Return top
    End Function
    Public Shared Function GetDefaultTop(ByVal msg As LabelMessages) As Int32?
        Select Case msg
            Case Else
                Return Nothing
        End Select
    End Function

    ''' <summary>
    ''' Because the comparison uses the effective width, setting 1000 for VisitorConfirmationLabel
    ''' with nothing stored writes nothing, since 1000 is already its default. Passing Nothing then
    ''' writes the -999999 marker, and the getter still reports 1000.
    ''' </summary>
    Public Shared Sub SetRegistryWidth(ByVal msg As LabelMessages, ByVal value As Int32?)
        Dim width As Int32? = GetRegistryWidth(msg)
        If (width.HasValue OrElse value.HasValue) Then
            If Not width.HasValue OrElse Not value.HasValue OrElse width.Value <> value.Value Then
                If Not value.HasValue Then
                    Registry.SetValue("HKEY_CURRENT_USER\Software\Sytaria\EIOBoardKiosk", "LabelWidth" & msg.ToString, CInt(-999999))
                Else
                    Registry.SetValue("HKEY_CURRENT_USER\Software\Sytaria\EIOBoardKiosk", "LabelWidth" & msg.ToString, value)
                End If
            End If
        End If
    End Sub
    Public Shared Function GetRegistryWidth(ByVal msg As LabelMessages) As Int32?
        Dim width As Int32? = Nothing, val1 As Int32? = Nothing
        ' A missing value or the -999999 marker both resolve to GetDefaultWidth.
        val1 = CType(Registry.GetValue("HKEY_CURRENT_USER\Software\Sytaria\EIOBoardKiosk", "LabelWidth" & msg.ToString, Nothing), Int32?)
        If (val1.HasValue) Then
            If (val1 = -999999) Then
                width = GetDefaultWidth(msg)
            Else
                width = val1
            End If
        Else
            width = GetDefaultWidth(msg)
        End If
        Return width
    End Function
    ''' <summary>
    ''' Only VisitorConfirmationLabel has a default width. Every other label returns Nothing.
    ''' </summary>
    Public Shared Function GetDefaultWidth(ByVal msg As LabelMessages) As Int32?
        Select Case msg
            Case LabelMessages.VisitorConfirmationLabel
                Return 1000
            Case Else
                Return Nothing
        End Select
    End Function

    ''' <summary>
    ''' Follows the same marker and comparison rules as SetRegistryWidth. For
    ''' VisitorConfirmationLabel, a value of 100 matches the default and writes nothing.
    ''' </summary>
    Public Shared Sub SetRegistryHeight(ByVal msg As LabelMessages, ByVal value As Int32?)
        Dim height As Int32? = GetRegistryHeight(msg)
        If (height.HasValue OrElse value.HasValue) Then
            If Not height.HasValue OrElse Not value.HasValue OrElse height.Value <> value.Value Then
                If Not value.HasValue Then
                    Registry.SetValue("HKEY_CURRENT_USER\Software\Sytaria\EIOBoardKiosk", "LabelHeight" & msg.ToString, CInt(-999999))
                Else
                    Registry.SetValue("HKEY_CURRENT_USER\Software\Sytaria\EIOBoardKiosk", "LabelHeight" & msg.ToString, value)
                End If
            End If
        End If
    End Sub
    Public Shared Function GetRegistryHeight(ByVal msg As LabelMessages) As Int32?
        Dim height As Int32? = Nothing, val1 As Int32? = Nothing
        ' A missing value or the -999999 marker both resolve to GetDefaultHeight.
        val1 = CType(Registry.GetValue("HKEY_CURRENT_USER\Software\Sytaria\EIOBoardKiosk", "LabelHeight" & msg.ToString, Nothing), Int32?)
        If (val1.HasValue) Then
            If (val1 = -999999) Then
                height = GetDefaultHeight(msg)
            Else
                height = val1
            End If
        Else
            height = GetDefaultHeight(msg)
        End If
        Return height
    End Function
    ''' <summary>
    ''' Only VisitorConfirmationLabel has a default height. Every other label returns Nothing.
    ''' </summary>
    Public Shared Function GetDefaultHeight(ByVal msg As LabelMessages) As Int32?
        Select Case msg
            Case LabelMessages.VisitorConfirmationLabel
                Return 100
            Case Else
                Return Nothing
        End Select
    End Function
#End Region

#Region "Buttons"
    Public Shared Function GetRegistryText(ByVal msg As ButtonMessages) As String
        ' A missing name or key yields an empty string, the same as the label text getter.
        Return Convert.ToString(Registry.GetValue("HKEY_CURRENT_USER\Software\Sytaria\EIOBoardKiosk", "Button" & msg.ToString, String.Empty))
    End Function
    Public Shared Sub SetRegistryText(ByVal msg As ButtonMessages, ByVal value As String)
        If GetRegistryText(msg) <> value Then
            Registry.SetValue("HKEY_CURRENT_USER\Software\Sytaria\EIOBoardKiosk", "Button" & msg.ToString, Convert.ToString(value))
        End If
    End Sub

    ''' <summary>
    ''' The button overload checks for a Nothing locale before building the subkey path, then
    ''' applies the same two fallbacks to the base button text as the label version.
    ''' </summary>
    Public Shared Function GetLocalizedRegistryText(ByVal msg As ButtonMessages, ByVal locale As BasicData.BDLocale) As String
        If (locale Is Nothing) Then
            Return GetRegistryText(msg)
        End If
        Return Convert.ToString(If(Registry.GetValue("HKEY_CURRENT_USER\Software\Sytaria\EIOBoardKiosk\Localization\" & locale.localeIdentifier(), "Button" & msg.ToString, GetRegistryText(msg)), GetRegistryText(msg)))
    End Function
    ''' <summary>
    ''' Writes the "Button" prefixed value under the locale subkey only when it differs from the
    ''' effective localized text. A Nothing locale writes the base value.
    ''' </summary>
    Public Shared Sub SetLocalizedRegistryText(ByVal msg As ButtonMessages, ByVal value As String, ByVal locale As BasicData.BDLocale)
        If (locale Is Nothing) Then
            SetRegistryText(msg, value)
        Else
            If GetLocalizedRegistryText(msg, locale) <> value Then
                Registry.SetValue("HKEY_CURRENT_USER\Software\Sytaria\EIOBoardKiosk\Localization\" & locale.localeIdentifier(), "Button" & msg.ToString, Convert.ToString(value))
            End If
        End If
    End Sub

    ''' <summary>
    ''' return FontFamily Name from registry
    ''' </summary>
    Public Shared Function GetRegistryFontFamily(ByVal msg As ButtonMessages, Optional ByVal isApplyDefault As Boolean = False) As String
        ' When isApplyDefault is True the registry read is skipped and the built-in family below
        ' is returned, ignoring any value stored for this button.
        Dim fontFamily As String = Nothing
        If isApplyDefault = False Then fontFamily = CStr(Registry.GetValue("HKEY_CURRENT_USER\Software\Sytaria\EIOBoardKiosk", "ButtonFontFamily" & msg.ToString, Nothing))
        If (String.IsNullOrWhiteSpace(fontFamily)) Then
            Select Case msg
                Case ButtonMessages.GuestSignInBack, ButtonMessages.GuestDateTimeFieldBack, ButtonMessages.GuestSignatureFieldBack,
                     ButtonMessages.GuestNumericFieldBack, ButtonMessages.GuestToSeeBack, ButtonMessages.GuestLoginInBack,
                     ButtonMessages.GuestTextFieldBack, ButtonMessages.GuestOptionButtonFieldBack,
                     ButtonMessages.GuestRadioButtonFieldBack, ButtonMessages.GuestCompanyBack,
                     ButtonMessages.GuestToSeeButtonOptionBack, ButtonMessages.GuestOptionListFieldBack, ButtonMessages.GuestTakePictureBack, ButtonMessages.GuestConfirmBack, ButtonMessages.GuestAssignIDBack, ButtonMessages.GuestDocumentViewerBack, ButtonMessages.GuestWebPageBack, ButtonMessages.GuestVideoBack, ButtonMessages.GuestFacialEnrollBack
                    ' Guest Back buttons inherit the effective family of the generic Back button,
                    ' including any value stored for Back. This recursive call omits
                    ' isApplyDefault, so the stored Back family applies even when defaults were
                    ' requested. Back is not in this list, so the recursion stops after one level.
                    Return GetRegistryFontFamily(ButtonMessages.Back)

                Case ButtonMessages.GuestSignInNext, ButtonMessages.GuestDateTimeFieldNext, ButtonMessages.GuestSignatureFieldNext,
                     ButtonMessages.GuestNumericFieldNext, ButtonMessages.GuestToSeeNext, ButtonMessages.GuestSummaryDisplayText,
                     ButtonMessages.GuestTextFieldNext, ButtonMessages.GuestOptionButtonFieldNext, ButtonMessages.GuestOptionListFieldNext,
                     ButtonMessages.GuestRadioButtonFieldNext, ButtonMessages.GuestCompanyNext,
                     ButtonMessages.GuestToSeeButtonOptionNext, ButtonMessages.GuestTakePictureNext, ButtonMessages.GuestAssignIDNext, ButtonMessages.GuestDocumentViewerNext, ButtonMessages.GuestDocumentViewerNextDisabled, ButtonMessages.GuestWebPageNext, ButtonMessages.GuestVideoNext, ButtonMessages.GuestFacialEnrollNext
                    ' Guest Next buttons, including the summary text and the disabled
                    ' document-viewer Next, inherit the effective family of Next_ in the same
                    ' one-level way.
                    Return GetRegistryFontFamily(ButtonMessages.Next_)

                Case ButtonMessages.GuestSignInSearch, ButtonMessages.GuestCompanySearch
                    ' Guest search buttons inherit the effective family of the generic Search
                    ' button.
                    Return GetRegistryFontFamily(ButtonMessages.Search)

                Case ButtonMessages.GuestLogIn, ButtonMessages.GuestLogInOut
                    Return "Open Sans"
                ' These are the same buttons that GetDefaultFontSize sends to
                ' GetBtnFontSizeByResolution. They default to the family most labels use.
                Case ButtonMessages.ReturningButtons, ButtonMessages.StatusButtons, ButtonMessages.Timesheet, ButtonMessages.Notes, ButtonMessages.Update, ButtonMessages.Logoff, ButtonMessages.DateTimePickerSave
                    Return "Muli"
                Case Else
                    Return "Open Sans"
            End Select
        End If
        Return fontFamily
    End Function
    Public Shared Sub SetRegistryFontFamily(ByVal msg As ButtonMessages, ByVal value As String)
        ' The comparison uses the effective family, which for guest Back, Next and Search buttons
        ' may be inherited. Setting the inherited family therefore writes nothing, and the button
        ' keeps following the generic button.
        If GetRegistryFontFamily(msg) <> value Then
            Registry.SetValue("HKEY_CURRENT_USER\Software\Sytaria\EIOBoardKiosk", "ButtonFontFamily" & msg.ToString, Convert.ToString(value))
        End If
    End Sub

#End Region


End Class
