' Stores and reads per-button appearance settings as named values under one HKEY_CURRENT_USER key:
' font style, font size, back and fore colors, and left, top, width and height. It also stores
' back and fore colors for text box states. Each value name is a fixed prefix joined to the enum
' member's name, so every button or state has its own value. Every getter reads the stored value.
' When that value is absent or holds the "unset" marker, guest-flow buttons fall back to the
' shared Back, Next_ or Search setting, and other buttons fall back to a hard-coded default.
' Setters first call the matching getter and write only when the effective value differs, so a
' value equal to what the button already inherits is never written and the button keeps following
' its shared source.
Partial Public Class GlobalMessages

    '********************************************************************************************************
    '* Methods for getting values out of the registry, and templates for the values.
    '********************************************************************************************************
    Public Shared Function GetRegistryFontStyle(ByVal msg As ButtonMessages) As String
        ' The value name is "ButtonFontStyle" plus the enum member name, e.g.
        ' "ButtonFontStyleGuestSignInNext", so renaming an enum member leaves its stored setting
        ' unread. A missing key or value yields Nothing here.
        Dim rVal As String = Microsoft.Win32.Registry.GetValue("HKEY_CURRENT_USER\Software\Sytaria\EIOBoardKiosk",
                                                               "ButtonFontStyle" & msg.ToString(),
                                                               Nothing)

        ' Empty or whitespace-only text counts as unset, the same as a missing value, so blanking
        ' the value in the registry brings back the inherited or default style.
        If String.IsNullOrWhiteSpace(rVal) = True Then
            ' Guest-flow Back, Next and Search buttons inherit the setting of the shared Back,
            ' Next_ or Search button; every other button gets a fixed default.
            Select Case msg
                Case ButtonMessages.GuestLoginInBack,
                     ButtonMessages.GuestSignInBack,
                     ButtonMessages.GuestCompanyBack,
                     ButtonMessages.GuestToSeeBack,
                     ButtonMessages.GuestToSeeButtonOptionBack,
                     ButtonMessages.GuestDateTimeFieldBack,
                     ButtonMessages.GuestTextFieldBack,
                     ButtonMessages.GuestNumericFieldBack,
                     ButtonMessages.GuestOptionButtonFieldBack,
                     ButtonMessages.GuestOptionListFieldBack,
                     ButtonMessages.GuestRadioButtonFieldBack,
                     ButtonMessages.GuestSignatureFieldBack,
                     ButtonMessages.GuestTakePictureBack,
                     ButtonMessages.GuestConfirmBack,
                     ButtonMessages.GuestAssignIDBack,
                     ButtonMessages.GuestDocumentViewerBack,
                     ButtonMessages.GuestWebPageBack,
                     ButtonMessages.GuestVideoBack,
                     ButtonMessages.GuestFacialEnrollBack
                    ' The recursion is one level deep because Back is not in any of these case
                    ' lists, so its own lookup ends in Case Else. Adding Back, Next_ or Search to
                    ' one of these lists would make the call recurse without end.
                    rVal = GetRegistryFontStyle(ButtonMessages.Back)
                ' For fonts, GuestDocumentViewerNextDisabled follows Next_ like the other guest
                ' Next buttons. The color getters leave it out, so it gets its own colors there.
                Case ButtonMessages.GuestSignInNext,
                     ButtonMessages.GuestCompanyNext,
                     ButtonMessages.GuestToSeeNext,
                     ButtonMessages.GuestToSeeButtonOptionNext,
                     ButtonMessages.GuestDateTimeFieldNext,
                     ButtonMessages.GuestTextFieldNext,
                     ButtonMessages.GuestNumericFieldNext,
                     ButtonMessages.GuestOptionButtonFieldNext,
                     ButtonMessages.GuestOptionListFieldNext,
                     ButtonMessages.GuestRadioButtonFieldNext,
                     ButtonMessages.GuestSignatureFieldNext,
                     ButtonMessages.GuestTakePictureNext,
                     ButtonMessages.GuestAssignIDNext,
                     ButtonMessages.GuestDocumentViewerNext,
                     ButtonMessages.GuestDocumentViewerNextDisabled,
                     ButtonMessages.GuestWebPageNext,
                     ButtonMessages.GuestVideoNext,
                     ButtonMessages.GuestSummaryDisplayText,
                     ButtonMessages.GuestFacialEnrollNext
                    rVal = GetRegistryFontStyle(ButtonMessages.Next_)
                Case ButtonMessages.GuestSignInSearch,
                     ButtonMessages.GuestCompanySearch
                    ' Both guest search buttons share Search's style, which itself ends in Case
                    ' Else when unset.
                    rVal = GetRegistryFontStyle(ButtonMessages.Search)
                Case Else
                    ' The default is the FontStyle member name "Regular" as text, the same text
                    ' form in which this getter returns every value.
                    rVal = FontStyle.Regular.ToString()
            End Select
        End If

        ' The result is never blank: it is either a stored non-blank string or a default from the
        ' branches above.
        Return rVal
    End Function
    ''' <summary>
    ''' Writes only when the value differs from the effective one, inherited values included.
    ''' Example: GuestSignInBack unset and Back stored as "Bold"; setting GuestSignInBack to "Bold"
    ''' writes nothing, so a later change of Back to "Italic" also changes GuestSignInBack.
    ''' </summary>
    Public Shared Sub SetRegistryFontStyle(ByVal msg As ButtonMessages, value As String)
        If GetRegistryFontStyle(msg) <> value Then
            ' A String argument is stored as a REG_SZ value.
            Microsoft.Win32.Registry.SetValue("HKEY_CURRENT_USER\Software\Sytaria\EIOBoardKiosk",
                                              "ButtonFontStyle" & msg.ToString(),
                                              Convert.ToString(value))
        End If
    End Sub
    ''' <summary>
    ''' Follows the same lookup shape as the font style getter, but the fallback adds a branch whose
    ''' default comes from GetBtnFontSizeByResolution, and the fixed default is a number kept as
    ''' text.
    ''' </summary>
    Public Shared Function GetRegistryFontSize(ByVal msg As ButtonMessages) As String
        ' The value name is "ButtonFontSize" plus the enum member name; a missing value gives
        ' Nothing.
        Dim rVal As String = Microsoft.Win32.Registry.GetValue("HKEY_CURRENT_USER\Software\Sytaria\EIOBoardKiosk",
                                                               "ButtonFontSize" & msg.ToString(),
                                                               Nothing)

        If String.IsNullOrWhiteSpace(rVal) = True Then
            Select Case msg
                Case ButtonMessages.GuestLoginInBack,
                     ButtonMessages.GuestSignInBack,
                     ButtonMessages.GuestCompanyBack,
                     ButtonMessages.GuestToSeeBack,
                     ButtonMessages.GuestToSeeButtonOptionBack,
                     ButtonMessages.GuestDateTimeFieldBack,
                     ButtonMessages.GuestTextFieldBack,
                     ButtonMessages.GuestNumericFieldBack,
                     ButtonMessages.GuestOptionButtonFieldBack,
                     ButtonMessages.GuestOptionListFieldBack,
                     ButtonMessages.GuestRadioButtonFieldBack,
                     ButtonMessages.GuestSignatureFieldBack,
                     ButtonMessages.GuestTakePictureBack,
                     ButtonMessages.GuestConfirmBack,
                     ButtonMessages.GuestAssignIDBack,
                     ButtonMessages.GuestDocumentViewerBack,
                     ButtonMessages.GuestWebPageBack,
                     ButtonMessages.GuestVideoBack,
                     ButtonMessages.GuestFacialEnrollBack
                    ' Back itself is in no list below except Case Else, so an unset Back and an
                    ' unset guest Back button both come out as "16".
                    rVal = GetRegistryFontSize(ButtonMessages.Back)
                Case ButtonMessages.GuestSignInNext,
                     ButtonMessages.GuestCompanyNext,
                     ButtonMessages.GuestToSeeNext,
                     ButtonMessages.GuestToSeeButtonOptionNext,
                     ButtonMessages.GuestDateTimeFieldNext,
                     ButtonMessages.GuestTextFieldNext,
                     ButtonMessages.GuestNumericFieldNext,
                     ButtonMessages.GuestOptionButtonFieldNext,
                     ButtonMessages.GuestOptionListFieldNext,
                     ButtonMessages.GuestRadioButtonFieldNext,
                     ButtonMessages.GuestSignatureFieldNext,
                     ButtonMessages.GuestTakePictureNext,
                     ButtonMessages.GuestAssignIDNext,
                     ButtonMessages.GuestDocumentViewerNext,
                     ButtonMessages.GuestDocumentViewerNextDisabled,
                     ButtonMessages.GuestWebPageNext,
                     ButtonMessages.GuestVideoNext,
                     ButtonMessages.GuestSummaryDisplayText,
                     ButtonMessages.GuestFacialEnrollNext
                    rVal = GetRegistryFontSize(ButtonMessages.Next_)
                Case ButtonMessages.GuestSignInSearch,
                     ButtonMessages.GuestCompanySearch
                    rVal = GetRegistryFontSize(ButtonMessages.Search)
                ' These buttons take their default from GetBtnFontSizeByResolution instead of a
                ' fixed number. That result is not written back here, so every read recomputes it
                ' until a value is stored for the button.
                Case ButtonMessages.DateTimePickerSave,
                     ButtonMessages.Logoff,
                     ButtonMessages.ReturningButtons,
                     ButtonMessages.StatusButtons,
                     ButtonMessages.Timesheet,
                     ButtonMessages.Notes,
                     ButtonMessages.Update
                    rVal = GetBtnFontSizeByResolution(msg)
                Case Else
                    ' Back, Next_ and Search are not in any list above, so they also end here.
                    ' This makes "16" the final fallback for every guest-flow button whose shared
                    ' source is unset.
                    rVal = "16"
            End Select
        End If

        Return rVal
    End Function
    ''' <summary>
    ''' Uses the same write-if-different rule as the font style setter. A size equal to the
    ''' inherited or resolution-based default is not stored, so that button keeps following its
    ''' source.
    ''' </summary>
    Public Shared Sub SetRegistryFontSize(ByVal msg As ButtonMessages, value As String)
        If GetRegistryFontSize(msg) <> value Then
            ' Sizes are stored as REG_SZ text, so "16" is compared and returned as a string, not
            ' as a number.
            Microsoft.Win32.Registry.SetValue("HKEY_CURRENT_USER\Software\Sytaria\EIOBoardKiosk",
                                              "ButtonFontSize" & msg.ToString(),
                                              Convert.ToString(value))
        End If
    End Sub
    ''' <summary>
    ''' Writes the color only when it differs from the effective color the getter reports, inherited
    ''' or default; an equal value leaves the registry untouched.
    ''' </summary>
    Public Shared Sub SetRegistryBackColorArgb(ByVal msg As ButtonMessages, value As Integer)
        If GetRegistryBackColorArgb(msg) <> value Then
            ' An Integer argument is stored as a DWORD, so negative ARGB numbers, which every
            ' opaque color has, keep their 32-bit pattern.
            Microsoft.Win32.Registry.SetValue("HKEY_CURRENT_USER\Software\Sytaria\EIOBoardKiosk",
                                              "ButtonBackColorArgb" & msg.ToString(),
                                              value)
        End If
    End Sub
    Public Shared Function GetRegistryBackColorArgb(ByVal msg As ButtonMessages) As Integer
        ' A missing value reads as 0, and Convert.ToInt32 of Nothing is also 0, so 0 is this
        ' getter's "unset" marker.
        Dim rVal As Integer = Convert.ToInt32(Microsoft.Win32.Registry.GetValue("HKEY_CURRENT_USER\Software\Sytaria\EIOBoardKiosk",
                                                                "ButtonBackColorArgb" & msg.ToString(),
                                                                0))
        ' A stored ARGB of exactly 0 (fully transparent black) cannot be kept: it reads as unset
        ' and is replaced by the inherited or default color. Every default below is opaque and
        ' therefore nonzero; Color.White.ToArgb() is -1, for example.
        If rVal = 0 Then
            Select Case msg
                ' Unlike in the font getters, GuestLoginInBack is not listed here. It goes to Case
                ' Else and takes its own entry from GetDefaultBackColorArgb, which also lacks it
                ' and returns the Case Else color.
                Case ButtonMessages.GuestSignInBack,
                     ButtonMessages.GuestCompanyBack,
                     ButtonMessages.GuestToSeeBack,
                     ButtonMessages.GuestToSeeButtonOptionBack,
                     ButtonMessages.GuestDateTimeFieldBack,
                     ButtonMessages.GuestTextFieldBack,
                     ButtonMessages.GuestNumericFieldBack,
                     ButtonMessages.GuestOptionButtonFieldBack,
                     ButtonMessages.GuestOptionListFieldBack,
                     ButtonMessages.GuestRadioButtonFieldBack,
                     ButtonMessages.GuestSignatureFieldBack,
                     ButtonMessages.GuestTakePictureBack,
                     ButtonMessages.GuestConfirmBack,
                     ButtonMessages.GuestAssignIDBack,
                     ButtonMessages.GuestDocumentViewerBack,
                     ButtonMessages.GuestWebPageBack,
                     ButtonMessages.GuestVideoBack,
                     ButtonMessages.GuestFacialEnrollBack
                    rVal = GetRegistryBackColorArgb(ButtonMessages.Back)
                ' GuestDocumentViewerNextDisabled is absent from this list, so it does not follow
                ' Next_ and gets its own gray default instead.
                Case ButtonMessages.GuestSignInNext,
                     ButtonMessages.GuestCompanyNext,
                     ButtonMessages.GuestToSeeNext,
                     ButtonMessages.GuestToSeeButtonOptionNext,
                     ButtonMessages.GuestDateTimeFieldNext,
                     ButtonMessages.GuestTextFieldNext,
                     ButtonMessages.GuestNumericFieldNext,
                     ButtonMessages.GuestOptionButtonFieldNext,
                     ButtonMessages.GuestOptionListFieldNext,
                     ButtonMessages.GuestRadioButtonFieldNext,
                     ButtonMessages.GuestSignatureFieldNext,
                     ButtonMessages.GuestTakePictureNext,
                     ButtonMessages.GuestAssignIDNext,
                     ButtonMessages.GuestDocumentViewerNext,
                     ButtonMessages.GuestWebPageNext,
                     ButtonMessages.GuestVideoNext,
                     ButtonMessages.GuestSummaryDisplayText,
                     ButtonMessages.GuestFacialEnrollNext
                    rVal = GetRegistryBackColorArgb(ButtonMessages.Next_)
                Case ButtonMessages.GuestSignInSearch,
                     ButtonMessages.GuestCompanySearch
                    ' Search has no entry in GetDefaultBackColorArgb. An unset Search, and with it
                    ' both unset guest search buttons, therefore ends at that method's Case Else
                    ' color.
                    rVal = GetRegistryBackColorArgb(ButtonMessages.Search)
                Case Else
                    ' Buttons that do not inherit take a per-button hard-coded color. The
                    ' recursive calls above also end here, because Back, Next_ and Search fall
                    ' into this branch.
                    rVal = GetDefaultBackColorArgb(msg)
            End Select
        End If

        ' The result is never 0, because both the inherited and the default path end in an opaque
        ' color unless a nonzero value was stored.
        Return rVal
    End Function

    ''' <summary>
    ''' Gives the hard-coded back color for a button without reading the registry. Each branch
    ''' builds an opaque color, either from three components or from a named or HTML color, so the
    ''' result never equals the getter's 0 marker.
    ''' </summary>
    Public Shared Function GetDefaultBackColorArgb(ByVal msg As ButtonMessages) As Integer
        Dim rVal As Integer
        Select Case msg
            ' The main navigation buttons and the guest-flow buttons share one color.
            ' GuestLoginInBack, Search and the two guest search buttons are not listed and take
            ' Case Else.
            Case ButtonMessages.Back,
                 ButtonMessages.Confirm,
                 ButtonMessages.Next_,
                 ButtonMessages.SignIn,
                 ButtonMessages.SignOut,
                 ButtonMessages.GuestLogIn,
                 ButtonMessages.GuestLogInOut,
                 ButtonMessages.GuestSignInBack,
                 ButtonMessages.GuestSignInNext,
                 ButtonMessages.GuestCompanyBack,
                 ButtonMessages.GuestCompanyNext,
                 ButtonMessages.GuestToSeeBack,
                 ButtonMessages.GuestToSeeNext,
                 ButtonMessages.GuestToSeeButtonOptionBack,
                 ButtonMessages.GuestToSeeButtonOptionNext,
                 ButtonMessages.GuestDateTimeFieldBack,
                 ButtonMessages.GuestDateTimeFieldNext,
                 ButtonMessages.GuestTextFieldBack,
                 ButtonMessages.GuestTextFieldNext,
                 ButtonMessages.GuestNumericFieldBack,
                 ButtonMessages.GuestNumericFieldNext,
                 ButtonMessages.GuestOptionButtonFieldBack,
                 ButtonMessages.GuestOptionButtonFieldNext,
                 ButtonMessages.GuestOptionListFieldBack,
                 ButtonMessages.GuestOptionListFieldNext,
                 ButtonMessages.GuestRadioButtonFieldBack,
                 ButtonMessages.GuestRadioButtonFieldNext,
                 ButtonMessages.GuestSignatureFieldBack,
                 ButtonMessages.GuestSignatureFieldNext,
                 ButtonMessages.GuestTakePictureBack,
                 ButtonMessages.GuestTakePictureNext,
                 ButtonMessages.GuestConfirmBack,
                 ButtonMessages.GuestAssignIDBack,
                 ButtonMessages.GuestAssignIDNext,
                 ButtonMessages.GuestDocumentViewerBack,
                 ButtonMessages.GuestDocumentViewerNext,
                 ButtonMessages.GuestWebPageBack,
                 ButtonMessages.GuestWebPageNext,
                 ButtonMessages.GuestVideoBack,
                 ButtonMessages.GuestVideoNext,
                 ButtonMessages.GuestSummaryDisplayText,
                 ButtonMessages.GuestFacialEnrollNext,
                 ButtonMessages.GuestFacialEnrollBack
                rVal = Color.FromArgb(119, 192, 35).ToArgb()
            Case ButtonMessages.VisitorSectionSelectedButton
                rVal = Color.FromArgb(&H8, &H41, &HB4).ToArgb()
            ' The disabled viewer Next button gets gray instead of the shared navigation color;
            ' GetDefaultForeColorArgb also gives it its own fore color.
            Case ButtonMessages.GuestDocumentViewerNextDisabled
                rVal = Color.Gray.ToArgb()
            Case ButtonMessages.Logoff
                rVal = ColorTranslator.FromHtml("#999ca8").ToArgb()
            ' The save and update buttons share one HTML-specified color, parsed by
            ' ColorTranslator on every call.
            Case ButtonMessages.DateTimePickerSave,
                 ButtonMessages.Update
                rVal = ColorTranslator.FromHtml("#79be33").ToArgb()
            ' The paging, timesheet and notes buttons share one HTML-specified color.
            Case ButtonMessages.NextForward,
                 ButtonMessages.PreviousBackward,
                 ButtonMessages.Timesheet,
                 ButtonMessages.Notes
                rVal = ColorTranslator.FromHtml("#169aed").ToArgb()
            ' Cancel uses the same HTML color string as Logoff, in its own branch.
            Case ButtonMessages.Cancel
                rVal = ColorTranslator.FromHtml("#999ca8").ToArgb()
            ' Every button not listed above falls here, including Search, GuestLoginInBack,
            ' GuestSignInSearch and GuestCompanySearch.
            Case Else
                rVal = Color.FromArgb(&H8, &H41, &H78).ToArgb()
        End Select
        Return rVal
    End Function

    ''' <summary>
    ''' Uses the same write-if-different rule as the button back color, under the
    ''' "ButtonForeColorArgb" prefix.
    ''' </summary>
    Public Shared Sub SetRegistryForeColorArgb(ByVal msg As ButtonMessages, value As Integer)
        If GetRegistryForeColorArgb(msg) <> value Then
            Microsoft.Win32.Registry.SetValue("HKEY_CURRENT_USER\Software\Sytaria\EIOBoardKiosk",
                                              "ButtonForeColorArgb" & msg.ToString(),
                                              value)
        End If
    End Sub
    Public Shared Function GetRegistryForeColorArgb(ByVal msg As ButtonMessages) As Integer
        ' 0 again marks unset, so a stored fully transparent black reads as the inherited or
        ' default fore color.
        Dim rVal As Integer = Convert.ToInt32(Microsoft.Win32.Registry.GetValue("HKEY_CURRENT_USER\Software\Sytaria\EIOBoardKiosk",
                                                                "ButtonForeColorArgb" & msg.ToString(),
                                                                0))

        If rVal = 0 Then
            Select Case msg
                ' Inheritance matches the back color getter. GuestLoginInBack and
                ' GuestDocumentViewerNextDisabled are not listed, so they go straight to
                ' GetDefaultForeColorArgb.
                Case ButtonMessages.GuestSignInBack,
                     ButtonMessages.GuestCompanyBack,
                     ButtonMessages.GuestToSeeBack,
                     ButtonMessages.GuestToSeeButtonOptionBack,
                     ButtonMessages.GuestDateTimeFieldBack,
                     ButtonMessages.GuestTextFieldBack,
                     ButtonMessages.GuestNumericFieldBack,
                     ButtonMessages.GuestOptionButtonFieldBack,
                     ButtonMessages.GuestOptionListFieldBack,
                     ButtonMessages.GuestRadioButtonFieldBack,
                     ButtonMessages.GuestSignatureFieldBack,
                     ButtonMessages.GuestTakePictureBack,
                     ButtonMessages.GuestConfirmBack,
                     ButtonMessages.GuestAssignIDBack,
                     ButtonMessages.GuestDocumentViewerBack,
                     ButtonMessages.GuestWebPageBack,
                     ButtonMessages.GuestVideoBack,
                     ButtonMessages.GuestFacialEnrollBack
                    rVal = GetRegistryForeColorArgb(ButtonMessages.Back)
                Case ButtonMessages.GuestSignInNext,
                     ButtonMessages.GuestCompanyNext,
                     ButtonMessages.GuestToSeeNext,
                     ButtonMessages.GuestToSeeButtonOptionNext,
                     ButtonMessages.GuestDateTimeFieldNext,
                     ButtonMessages.GuestTextFieldNext,
                     ButtonMessages.GuestNumericFieldNext,
                     ButtonMessages.GuestOptionButtonFieldNext,
                     ButtonMessages.GuestOptionListFieldNext,
                     ButtonMessages.GuestRadioButtonFieldNext,
                     ButtonMessages.GuestSignatureFieldNext,
                     ButtonMessages.GuestTakePictureNext,
                     ButtonMessages.GuestAssignIDNext,
                     ButtonMessages.GuestDocumentViewerNext,
                     ButtonMessages.GuestWebPageNext,
                     ButtonMessages.GuestVideoNext,
                     ButtonMessages.GuestSummaryDisplayText,
                     ButtonMessages.GuestFacialEnrollNext
                    rVal = GetRegistryForeColorArgb(ButtonMessages.Next_)
                Case ButtonMessages.GuestSignInSearch,
                     ButtonMessages.GuestCompanySearch
                    rVal = GetRegistryForeColorArgb(ButtonMessages.Search)
                Case Else
                    ' Back, Next_ and Search arrive here when unset, so their guest buttons end
                    ' with the same default as these shared buttons.
                    rVal = GetDefaultForeColorArgb(msg)
            End Select
        End If
        Return rVal
    End Function
    ''' <summary>
    ''' Only the disabled viewer Next button differs (DarkGray). Every other button defaults to
    ''' white, ARGB -1, whatever its back color.
    ''' </summary>
    Public Shared Function GetDefaultForeColorArgb(ByVal msg As ButtonMessages) As Integer
        Dim rVal As Integer

        Select Case msg
            Case ButtonMessages.GuestDocumentViewerNextDisabled
                rVal = Color.DarkGray.ToArgb()
            Case Else
                rVal = Color.White.ToArgb()
        End Select
        Return rVal
    End Function
    ''' <summary>
    ''' Position and size use Integer?, where Nothing means "use the default". Both old and new
    ''' Nothing writes nothing; one Nothing or unequal numbers writes. Example: with 120 stored,
    ''' setting Nothing writes -999999, and GetRegistryLeft then returns GetDefaultLeft, which is
    ''' Nothing.
    ''' </summary>
    Public Shared Sub SetRegistryLeft(ByVal msg As ButtonMessages, value As Integer?)
        ' The getter has already turned the -999999 marker into the default, so here a marker and
        ' a missing value look the same.
        Dim oldValue As Integer? = GetRegistryLeft(msg)
        If oldValue IsNot Nothing OrElse value IsNot Nothing Then
            ' .Value is read only after both are known to be non-Nothing, because <> on two
            ' Integer? values yields Nothing when either one is Nothing.
            If oldValue Is Nothing OrElse value Is Nothing OrElse oldValue.Value <> value.Value Then
                ' Nothing cannot be written as a registry value, so it is written as -999999, the
                ' number the getter treats as unset. A real left of -999999 therefore also reads
                ' back as the default.
                If value Is Nothing Then
                    Microsoft.Win32.Registry.SetValue("HKEY_CURRENT_USER\Software\Sytaria\EIOBoardKiosk",
                                              "ButtonLeft" & msg.ToString(),
                                              -999999)
                Else
                    ' A number is stored as a DWORD under "ButtonLeft" plus the enum member name.
                    Microsoft.Win32.Registry.SetValue("HKEY_CURRENT_USER\Software\Sytaria\EIOBoardKiosk",
                                              "ButtonLeft" & msg.ToString(),
                                              value)
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Returns the stored number, or GetDefaultLeft when the value is missing or holds the -999999
    ''' marker.
    ''' </summary>
    Public Shared Function GetRegistryLeft(ByVal msg As ButtonMessages) As Integer?
        Dim rVal As Integer?
        ' The Object from GetValue is converted to Integer? by late binding; a missing value gives
        ' Nothing.
        rVal = Microsoft.Win32.Registry.GetValue("HKEY_CURRENT_USER\Software\Sytaria\EIOBoardKiosk",
                                                 "ButtonLeft" & msg.ToString(),
                                                 Nothing)
        ' Get the default if we saved the default as a flag, or did not save it yet.
        If rVal Is Nothing OrElse rVal = -999999 Then
            rVal = GetDefaultLeft(msg)
        End If
        Return rVal
    End Function
    ''' <summary>
    ''' Returns Nothing for every button, so an unset left position reaches the caller as Nothing.
    ''' </summary>
    Public Shared Function GetDefaultLeft(ByVal msg As ButtonMessages) As Integer?
        Return Nothing
    End Function
    ''' <summary>
    ''' Top follows the same nullable rules and -999999 marker as left, under the "ButtonTop"
    ''' prefix.
    ''' </summary>
    Public Shared Sub SetRegistryTop(ByVal msg As ButtonMessages, value As Integer?)
        Dim oldValue As Integer? = GetRegistryTop(msg)
        If oldValue IsNot Nothing OrElse value IsNot Nothing Then
            If oldValue Is Nothing OrElse value Is Nothing OrElse oldValue.Value <> value.Value Then
                If value Is Nothing Then
                    Microsoft.Win32.Registry.SetValue("HKEY_CURRENT_USER\Software\Sytaria\EIOBoardKiosk",
                                              "ButtonTop" & msg.ToString(),
                                              -999999)
                Else
                    Microsoft.Win32.Registry.SetValue("HKEY_CURRENT_USER\Software\Sytaria\EIOBoardKiosk",
                                              "ButtonTop" & msg.ToString(),
                                              value)
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Returns the stored top, or GetDefaultTop when the value is missing or marked.
    ''' </summary>
    Public Shared Function GetRegistryTop(ByVal msg As ButtonMessages) As Integer?
        Dim rVal As Integer?
        rVal = Microsoft.Win32.Registry.GetValue("HKEY_CURRENT_USER\Software\Sytaria\EIOBoardKiosk",
                                                 "ButtonTop" & msg.ToString(),
                                                 Nothing)
        ' Get the default if we saved the default as a flag, or did not save it yet.
        If rVal Is Nothing OrElse rVal = -999999 Then
            rVal = GetDefaultTop(msg)
        End If
        Return rVal
    End Function
    ''' <summary>
    ''' Nothing for every button, like the other position and size defaults.
    ''' </summary>
    Public Shared Function GetDefaultTop(ByVal msg As ButtonMessages) As Integer?
        Return Nothing
    End Function

    ''' <summary>
    ''' Width follows the same nullable and marker rules as left, under the "ButtonWidth" prefix.
    ''' </summary>
    Public Shared Sub SetRegistryWidth(ByVal msg As ButtonMessages, value As Integer?)
        Dim oldValue As Integer? = GetRegistryWidth(msg)
        If oldValue IsNot Nothing OrElse value IsNot Nothing Then
            If oldValue Is Nothing OrElse value Is Nothing OrElse oldValue.Value <> value.Value Then
                If value Is Nothing Then
                    Microsoft.Win32.Registry.SetValue("HKEY_CURRENT_USER\Software\Sytaria\EIOBoardKiosk",
                                              "ButtonWidth" & msg.ToString(),
                                              -999999)
                Else
                    Microsoft.Win32.Registry.SetValue("HKEY_CURRENT_USER\Software\Sytaria\EIOBoardKiosk",
                                              "ButtonWidth" & msg.ToString(),
                                              value)
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Returns the stored width, or GetDefaultWidth when the value is missing or marked.
    ''' </summary>
    Public Shared Function GetRegistryWidth(ByVal msg As ButtonMessages) As Integer?
        Dim rVal As Integer?
        rVal = Microsoft.Win32.Registry.GetValue("HKEY_CURRENT_USER\Software\Sytaria\EIOBoardKiosk",
                                                 "ButtonWidth" & msg.ToString(),
                                                 Nothing)
        ' Get the default if we saved the default as a flag, or did not save it yet.
        If rVal Is Nothing OrElse rVal = -999999 Then
            rVal = GetDefaultWidth(msg)
        End If
        Return rVal
    End Function
    ''' <summary>
    ''' Nothing for every button.
    ''' </summary>
    Public Shared Function GetDefaultWidth(ByVal msg As ButtonMessages) As Integer?
        Return Nothing
    End Function
    ''' <summary>
    ''' Height follows the same nullable and marker rules as left, under the "ButtonHeight" prefix.
    ''' </summary>
    Public Shared Sub SetRegistryHeight(ByVal msg As ButtonMessages, value As Integer?)
        Dim oldValue As Integer? = GetRegistryHeight(msg)
        If oldValue IsNot Nothing OrElse value IsNot Nothing Then
            If oldValue Is Nothing OrElse value Is Nothing OrElse oldValue.Value <> value.Value Then
                If value Is Nothing Then
                    Microsoft.Win32.Registry.SetValue("HKEY_CURRENT_USER\Software\Sytaria\EIOBoardKiosk",
                                              "ButtonHeight" & msg.ToString(),
                                              -999999)
                Else
                    Microsoft.Win32.Registry.SetValue("HKEY_CURRENT_USER\Software\Sytaria\EIOBoardKiosk",
                                              "ButtonHeight" & msg.ToString(),
                                              value)
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Returns the stored height, or GetDefaultHeight when the value is missing or marked.
    ''' </summary>
    Public Shared Function GetRegistryHeight(ByVal msg As ButtonMessages) As Integer?
        Dim rVal As Integer?
        rVal = Microsoft.Win32.Registry.GetValue("HKEY_CURRENT_USER\Software\Sytaria\EIOBoardKiosk",
                                                 "ButtonHeight" & msg.ToString(),
                                                 Nothing)
        ' Get the default if we saved the default as a flag, or did not save it yet.
        If rVal Is Nothing OrElse rVal = -999999 Then
            rVal = GetDefaultHeight(msg)
        End If
        Return rVal
    End Function
    ''' <summary>
    ''' Nothing for every button.
    ''' </summary>
    Public Shared Function GetDefaultHeight(ByVal msg As ButtonMessages) As Integer?
        Return Nothing
    End Function

    ''' <summary>
    ''' Text box colors are keyed by TextBoxStates under the "TextBoxBackColorArgb" prefix, a value
    ''' set separate from the button colors. The overload used is chosen by the enum type of msg.
    ''' </summary>
    Public Shared Sub SetRegistryBackColorArgb(ByVal msg As TextBoxStates, value As Integer)
        If GetRegistryBackColorArgb(msg) <> value Then
            Microsoft.Win32.Registry.SetValue("HKEY_CURRENT_USER\Software\Sytaria\EIOBoardKiosk",
                                              "TextBoxBackColorArgb" & msg.ToString(),
                                              value)
        End If
    End Sub
    ''' <summary>
    ''' Text box states have no inheritance: a missing or 0 value becomes white (ARGB -1) for every
    ''' state.
    ''' </summary>
    Public Shared Function GetRegistryBackColorArgb(ByVal msg As TextBoxStates) As Integer
        Dim rVal As Integer = Convert.ToInt32(Microsoft.Win32.Registry.GetValue("HKEY_CURRENT_USER\Software\Sytaria\EIOBoardKiosk",
                                                                "TextBoxBackColorArgb" & msg.ToString(),
                                                                0))
        If rVal = 0 Then
            rVal = Color.White.ToArgb()
        End If
        Return rVal
    End Function
    ''' <summary>
    ''' Compares the value against the fore color GetRegistryForeColorArgb reports for this state,
    ''' and writes it under the "TextBoxForeColorArgb" prefix only when it differs.
    ''' </summary>
    Public Shared Sub SetRegistryForeColorArgb(ByVal msg As TextBoxStates, value As Integer)
        If GetRegistryForeColorArgb(msg) <> value Then
            Microsoft.Win32.Registry.SetValue("HKEY_CURRENT_USER\Software\Sytaria\EIOBoardKiosk",
                                              "TextBoxForeColorArgb" & msg.ToString(),
                                              value)
        End If
    End Sub

End Class
