' Groups the enumerations that name the program's button captions, label texts, prompt messages
' and custom input controls, the display states of labels and text boxes, and two event settings.
' They are nested in the partial GlobalMessages class, so code refers to them as
' GlobalMessages.ButtonMessages and so on. Each list fixes its first member at 0 and lets Visual
' Basic number the rest by adding 1, so a member's value is its position in the list. Five of the
' lists end with a COUNT member that this numbering makes equal to the number of members before
' it. The last two enums give integer values to an event's AddFutureStatus and AutoReturnStatus
' settings.
Partial Public Class GlobalMessages

    Public Enum Controls
        ''' <summary>
        ''' Setting the first member to 0 fixes the base, and StatusList then takes 1 by the
        ''' implicit increment. No COUNT member follows, so the number of entries cannot be read
        ''' from this enum.
        ''' </summary>
        comboBox = 0
        StatusList
    End Enum

    ''' <summary>
    ''' Keys for button captions, numbered in declaration order: AdminPassword = 0, All = 1,
    ''' AssignBadge = 2, Back = 3, and so on up to GuestFacialEnrollBack = 156.
    ''' </summary>
    Public Enum ButtonMessages
        AdminPassword = 0
        All
        AssignBadge
        Back
        ButtonName
        Cancel
        Clear
        ClearBadge
        Close
        Confirm
        DateTimePickerSave
        Done
        Delete
        Details
        Down
        Edit
        EmployeeDirectory
        EmployeeLogin
        Enroll
        Enter
        ''' <summary>
        ''' Exit_ has a trailing underscore because Exit is a reserved word in Visual Basic. New_
        ''' and Next_ below follow the same rule for New and Next.
        ''' </summary>
        Exit_
        ExitApp
        GuestSignInOut
        GuestSignIn
        GuestSignOut
        GuestAssignBadge
        LanguageSelect
        LanguageList
        Load
        Login
        Logoff
        MainScreen
        New_
        Next_
        NextForward
        No
        OK
        OneWeek
        Page
        PageBackward
        PageForward
        Previous
        PreviousBackward
        Print
        PrintUnread
        ReEnroll
        Register
        RegisterUser
        Removeenrollment
        ReturningButtons
        Save
        NoImage
        Browse
        Search
        Shift
        Show
        ShowHide
        ShowAll
        HideAll
        SignIn
        SignOut
        StatusBoard
        StatusButtons
        Test
        Timesheet
        TryAgain
        TwoWeeks
        Unread
        Notes
        Up
        Update
        Verify
        Yes
        ''' <summary>
        ''' Available, InUse and GuestSummaryDisplayText also appear in LabelMessages. The two enums
        ''' are separate types with their own values, so a reference must name its enum, and
        ''' ButtonMessages.Available is not interchangeable with LabelMessages.Available.
        ''' </summary>
        Available
        InUse
        ResourceAvailability
        ResourceReserveNow
        ResourceEventTitle
        ResourceEventDescription
        ResourceEventDuration
        ResourceEventPeople
        ResourceEvent30Minutes
        ResourceEvent1Hour
        ResourceBack
        ResourceOK
        ResourceEdit
        ReservingResourceEventReservedFromField
        ReservingResourceEventReservedUntilField
        VisitorSectionSelectedButton
        GuestLoginInBack
        GuestLogIn
        GuestLogInOut
        GuestSignInBack
        GuestSignInNext
        GuestSignInSearch
        GuestCompanyBack
        GuestCompanyNext
        GuestCompanySearch
        GuestToSeeBack
        GuestToSeeNext
        GuestToSeeButtonOptionBack
        GuestToSeeButtonOptionNext
        GuestDateTimeFieldBack
        GuestDateTimeFieldNext
        GuestTextFieldBack
        GuestTextFieldNext
        GuestNumericFieldBack
        GuestNumericFieldNext
        GuestOptionButtonFieldBack
        GuestOptionButtonFieldNext
        GuestOptionListFieldBack
        GuestOptionListFieldNext
        GuestRadioButtonFieldBack
        GuestRadioButtonFieldNext
        GuestSignatureFieldBack
        GuestSignatureFieldNext
        GuestTakePictureBack
        GuestTakePictureTake
        GuestTakePictureRetake
        GuestTakePictureNext
        GuestConfirmBack
        GuestAssignIDBack
        GuestAssignIDNext
        GuestDocumentViewerBack
        GuestDocumentViewerNext
        GuestDocumentViewerNextDisabled
        GuestRadioButtonFieldYes
        GuestRadioButtonFieldNo
        GuestWebPageBack
        GuestWebPageNext
        GuestVideoBack
        GuestVideoNext
        GuestSummaryDisplayText
        OpenApp
        OpenMustering
        GuestCancelSignInBack
        GuestCancelSignInOK
        GuestCancelSignInFailedScreening
        PageUp
        PageDown
        ZoomIn
        ZoomOut
        StaffLanguageSelect
        StaffLanguageSelectCancel
        FaceEnrollmentConfirmText
        FaceEnrollmentConfirmSubText
        FaceEnrollmentRetakeText
        FaceEnrollmentRetakeSubText
        FaceEnrollmentRegisterText
        FaceEnrollmentRegisterSubText
        FaceEnrollmentDeclineText
        FaceEnrollmentDeclineSubText
        FaceEnrollmentDeclineBtn
        FaceEnrollmentRegisterBtn
        FaceEnrollmentRetakeBtn
        GuestFacialEnrollNext
        GuestFacialEnrollBack
        ''' <summary>
        ''' COUNT is not a button; because it is last, its implicit value is 157, the number of
        ''' buttons above it. Put new entries just above it, because inserting one mid-list
        ''' renumbers every member after it, COUNT included.
        ''' </summary>
        COUNT
    End Enum

    Public Enum CustomControls
        ''' <summary>
        ''' Keyboard = 0 through NewDateTimePickerBackground = 6 gives COUNT = 7.
        ''' </summary>
        Keyboard = 0
        NumericPad
        DateTimePicker
        OptionButton
        DateTimePickerLabels
        NewDateTimePickerTheme
        NewDateTimePickerBackground
        COUNT
    End Enum

    ''' <summary>
    ''' Keys for label texts. Several names here also exist in PromptMessages with different
    ''' numbers. For example, InvalidValue is 22 in this enum, counting the unnumbered From member
    ''' at 19, and 17 in PromptMessages.
    ''' </summary>
    Public Enum LabelMessages
        AmountOfTime = 0
        Caption
        ClockLabel
        Comment
        CommentText
        CommunicatingWithServer
        Company
        CounterLabel
        SystemLockedForSecurity
        Customer
        Displaying
        EnterAnswerBeforeContinuing
        ReadWholeDocument
        EnterNameBeforeContinuing
        EnterNameBeforeSearching
        EnterTheDesiredUserIDBelowOptional
        FilterStatus
        FontColor
        FontSize
        From
        FromDate
        InvalidActivationCodeEntered
        InvalidValue
        Location
        LabelPrinting
        Message
        Printer
        PleaseConfigureATemplateForPrintingLabel
        PleaseSelectAPrinter
        NoPrinterIsSelected
        NoResultsFoundTryDifferentName
        PrinterIsNotConnected
        LabelTemplateIsNotFound
        LastUpdatedOn
        MappingStatus
        LocationName
        Name
        FirstName
        LastName
        Password
        PleaseClickAssignBadgeToAssignBadge
        PleaseEnterAdminPassword
        PleaseEnterYourPIN
        PleaseEnterYourUserID
        PleaseEnterYourUsernameAndPassword
        PleaseEnterYourUsernameAndPasswordToAssociateWithThisBadge
        PleasePresentYourBadgeToTheReader
        PleaseSelectYourNameFromTheListBelow
        PleaseVerifyTheInformationBelowAndClickConfirmToContinue
        YourInformation
        PressConfirmToVerifyYouAreTryingToSignOut
        YouAreSigningOut
        PleaseSign
        ErrorPleaseTakePicture
        FixWebcam
        SetupWebcam
        Countdown
        TakePicture
        PictureTaken
        WaitForWebcam
        RefreshInterval
        StatusLabels
        StatusBoardRefreshingLabel
        SelectAndOrderViewColumns
        SelectNameBeforeContinuing
        SelectOptionBeforeContinuing
        SelectLocationBeforeContinuing
        SelectTheUserToEnrollBadgeFor
        SelectUserToAssociateBadge
        SelectWhoYouAreHereToSeeBelow
        Sent
        ShowingAllNotes
        ShowingUnreadNotes
        SorryIDCannotBeBlankPleaseEnterAValidID
        SorryLocalLoginsToThisDeviceHaveBeenDisabled
        SorryPINCannotBeBlankPleaseEnterAValidPIN
        SorryThatIDIsNotValid
        SorryThatIDAndOrPINIsNotValid
        SorryThatPINIsNotValid
        SorryYourAuthenticationHasFailedPleaseTryAgain
        SorryYourCustomStatusButtonHasNotBeenConfiguredPleaseContactYourEIOBoardAdministrator
        SortDataBy
        ToDate
        UnableToConnectToTheServerPleaseCheckYourConnectionSettings
        UserName
        UserIsNotAuthorizedToLogin
        UserLocation
        UseStatusColorAsBackColorFor
        ViewName
        VisitorQuestionLabel
        VisitorConfirmationLabel
        WelcomeFullName
        WelcomeGuest
        ConfirmAdminPassword
        PleaseWaitWhileSigningIn
        PleaseWaitWhileSigningOut
        SigningIn
        SigningOut
        YouAreSigningIn
        WithTheFollowingInformation
        DOBMustBeTodayOrBefore
        PleaseSelectAResource
        ResourceName
        Available
        InUse
        ResourceSystemTime
        ResourceEvent
        ResourceUnavailable
        ResourceGridRow
        ResourceGridRowSelectedRow
        ReservingResource
        ReservingResourceEventTitle
        ReservingResourceEventDescription
        ReservingResourceEventHowLong
        ReservingResourceEventSelectPeople
        ReservingResourceEventReservedFrom
        ReservingResourceEventReservedUntil
        ReservingResourceEventReservedFromlLabel
        ReservingResourceEventReservedUntilLabel
        ReturnTime
        PleaseEnterEventTitle
        PleaseEnterEventHowLong
        PleaseEnterEventStartTime
        PleaseEnterValidDateRange
        PleaseEnterValidTimeFormat
        DateMustBeAfter1753
        Scanning
        Idle
        ScanYourIDOrPressSignInToBegin
        DOB
        GuestSignInLoading
        GuestOptionButtonFieldNoneOption
        GuestOptionListFieldNoneOption
        GuestDateTimeFieldLabelYear
        GuestDateTimeFieldLabelMonth
        GuestDateTimeFieldLabelDay
        GuestRadioButtonQuestionLabel
        GuestVideoAllowSkipIfJustWatched
        GuestVideoMustWatchWholeVideo
        GuestSummaryDisplayText
        AddressQuestion
        Address
        City
        State
        Zip
        EnterAddress
        EnterCity
        EnterState
        EnterZip
        ConnectionInterruptionMessage
        StatusUpdatesSaved
        LastRefreshOn
        PleaseSeeFrontDesk
        QuickSignIn
        QuickSignOut
        QuickSignInBlocked
        AddressRequred
        HereToSeeSearchRequiresMoreChars
        SignOutSearchRequiresMoreChars
        FailMessageToGuest
        FailMessageToStaff
        GenericFailMessageToGuest
        GenericFailMessageToStaff
        InvalidTempDataReceived
        ErrorTempScannerDisconnected
        SavingSettings
        SelectLanguage
        StaffLanguageSelectCounter
        PrintingTemplateNamePlaceholder
        SignatureCapturedSuccessfully
        PictureCapturedSuccessfully
        GuestToSeeGroupNameDescriptor
        CommPortOptionNone
        RelayOptionNone
        LocationOptionsNone
        GroupOptionNone
        StaffQuestionNone
        SecondaryLanguageComboAll
        LinkToField
        SpecialCharsNumbersSpacesNotAllowedInVisitorName
        FaceEnrollmentDirections
        FaceEnrollmentRetakeDirections
        FaceEnrollmentTitle
        FaceEnrollmentPromptMessage
        FacePreviouslyEnrolledPromptMessage
        FaceEnrollmentPreviouslyEnrolled
        FaceSignWelcomeMessage
        FaceScannerErrorMessage
        FaceAutoSyncMessage
        FaceLoginError
        SelectTheUserToEnrollFingerprintFeatureFor
        ''' <summary>
        ''' This is the last label before COUNT. A label added between it and COUNT is still
        ''' counted, while one added after COUNT takes a value past COUNT and falls outside the
        ''' range 0 to COUNT - 1.
        ''' </summary>
        SorryYouAreNotRegisteredOnTheSystemWouldYouLikeToEnrollYourFingerprintNow
        ''' <summary>
        ''' COUNT is 192, the number of label members above it. It holds only while the list stays
        ''' contiguous from 0.
        ''' </summary>
        COUNT
    End Enum

    ''' <summary>
    ''' Four display states, numbered 0 to 3, with no COUNT member. Default_ and Error_ carry
    ''' underscores because Default and Error are Visual Basic keywords.
    ''' </summary>
    Public Enum LabelStates
        Default_ = 0
        Error_
        Success
        Hyperlink
    End Enum

    ''' <summary>
    ''' Keys for prompt texts, numbered from ErrAssigningBadgeUsernamePassword = 0 to
    ''' PortAlreadySelected = 55, which makes COUNT = 56.
    ''' </summary>
    Public Enum PromptMessages
        ErrAssigningBadgeUsernamePassword = 0
        ErrAssigningBadgeUser
        ErrClearingBadge
        AutomaticLogoffPeriodLimit
        BadgeAssignedSuccessfully
        BadgeClearedSuccessfully
        CannotSaveWithoutColumns
        FontSizeInvalid
        FontSizeRequired
        GuestCompanyRequired
        GuestDOBRequired
        GuestSignatureRequired
        GuestPictureRequired
        GuestContactToSeeRequired
        GuestGroupToSeeRequired
        GuestNameRequired
        InvalidUsernamePassword
        InvalidValue
        EnterValidAutomaticLogoffPeriod
        RefreshIntervalInvalid
        RepeatColumnsInvalid
        RepeatColumnsRequired
        AutoScrollTimeRequired
        AutoScrollTimeInvalid
        GroupScrollTimeRequired
        GroupScrollTimeInvalid
        ReturningTimeInvalid
        ServerAddressRequired
        SessionExpired
        ''' <summary>
        ''' SelectNameBeforeContinuing, EnterNameBeforeContinuing and EnterNameBeforeSearching
        ''' repeat LabelMessages names but take this enum's values, 29, 30 and 31. In LabelMessages
        ''' the last two are 13 and 14.
        ''' </summary>
        SelectNameBeforeContinuing
        EnterNameBeforeContinuing
        EnterNameBeforeSearching
        TestConnectionSucceeded
        TestConnectionFailed
        SettingChangedOnExit
        UserIDNumber
        UsernameRequired
        ViewNameRequired
        AppAlreadyRegistered
        CommentInvalid
        RefreshTimeRequired
        AdminPasswordLimit
        AdminPasswordIncorrect
        PasswordDoesNotMatch
        VisitorSignedInSuccessfullyAndFailedToPrint
        SelectOptionBeforeContinuing
        EnterAnswerBeforeContinuing
        ValueRequired
        LocationRequired
        ScreeningSettingChangedOnExit
        ValidTempHelp
        PleaseContactAnAdministratorToConfigureThePrinter
        PrinterNameCannotBeBlank
        PleaseContactAnAdministratorToConfigureAPrintingTemplate
        PrintingTemplateCannotBeFound
        PortAlreadySelected
        COUNT
    End Enum

    ''' <summary>
    ''' Default_ = 0, Active = 1 and Error_ = 2, so COUNT = 3. Unlike LabelStates, this enum has a
    ''' COUNT member.
    ''' </summary>
    Public Enum TextBoxStates
        Default_ = 0
        Active
        Error_
        COUNT
    End Enum
    ''' <summary>
    ''' An event's AddFutureStatus: whether the event gives its people a future status.
    ''' </summary>
    Public Enum eFutureTrue
        ''' <summary>
        ''' The brackets let the keywords False and True serve as member names. In Visual Basic,
        ''' CInt(True) gives -1, which is not a member of this enum. A Boolean therefore reaches
        ''' [True] only through an explicit choice, such as If(flag, eFutureTrue.[True],
        ''' eFutureTrue.[False]).
        ''' </summary>
        [False] = 0
        [True] = 1
    End Enum

    ''' <summary>
    ''' An event's AutoReturnStatus: False sets no status when the event ends, True returns its
    ''' people to their previous status, and a positive value is the StatusSys to return to.
    ''' </summary>
    Public Enum eAutoReturnStatus
        ''' <summary>
        ''' [True] = -1 is the value CInt(True) yields in Visual Basic, and [False] = 0 matches
        ''' CInt(False). A positive StatusSys value has no named member, but a variable of this enum
        ''' can still hold it, because Visual Basic enums accept any value of their underlying
        ''' Integer type.
        ''' </summary>
        [True] = -1
        [False] = 0
    End Enum
End Class
