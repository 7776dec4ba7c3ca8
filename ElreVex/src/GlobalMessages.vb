' Supplies the built-in English wording for three message enumerations and reads or writes prompt
' text overrides stored in the registry under the current user's hive. The three GetDefaultText
' overloads are independent Select Case lookups; apart from one label that reads the health-care
' flag, each case returns a fixed literal. A few label texts are built from shared fields on Main
' at call time, so they can change while the program runs. The registry members chain together:
' SetRegistryText reads through GetRegistryText before writing, and GetLocalizedRegistryText falls
' back to GetRegistryText when no locale is given or no localized value exists. These Shared
' members declare no fields; the only state they touch is the registry and those Main fields, so
' they need no particular call order.
Imports System.Drawing
Imports AxWMPLib
Imports Microsoft.Win32
Imports DAEIOBoard.BasicData
Imports HardwareAgent
Imports EBLP.Data.GraphicFonts

Partial Public Class GlobalMessages

    ''' <summary>
    ''' Maps a LabelMessages member to its built-in English text with a single Select Case and no
    ''' registry or localization lookup. Most entries are constant, but WelcomeGuest, the two
    ''' search-length messages and the temperature-scanner message read Main fields each time they
    ''' are asked for. Any member without its own case falls through to its enum name.
    ''' </summary>
    Public Shared Function GetDefaultText(ByVal msg As LabelMessages) As String
        ' Cases are tested from top to bottom and the first match returns. Listing several members
        ' on one Case line makes them share one text.
        Select Case msg
            Case LabelMessages.ConfirmAdminPassword
                Return "Confirm Admin Password"
            Case LabelMessages.EnterTheDesiredUserIDBelowOptional
                Return "Enter the desired User ID below  (optional)"
            Case LabelMessages.InvalidActivationCodeEntered
                Return "Invalid Activation Code Entered"
            Case LabelMessages.PleaseClickAssignBadgeToAssignBadge
                Return "Please click [Assign Badge] to assign badge"
            Case LabelMessages.PleaseEnterAdminPassword
                Return "Please Enter Admin Password"
            Case LabelMessages.PleaseEnterYourPIN
                Return "Please Enter your PIN"
            Case LabelMessages.PleaseEnterYourUserID
                Return "Please Enter your User ID"
            Case LabelMessages.PleaseEnterYourUsernameAndPassword
                Return "Please enter your username And password"
            Case LabelMessages.PleaseEnterYourUsernameAndPasswordToAssociateWithThisBadge
                Return "Please enter your username And password to associate with this badge"
            Case LabelMessages.LabelPrinting
                Return "Label Printing"
            Case LabelMessages.Printer
                Return "Printer"
            Case LabelMessages.SorryLocalLoginsToThisDeviceHaveBeenDisabled
                Return "Sorry, local logins to this device have been disabled."
            Case LabelMessages.PleaseConfigureATemplateForPrintingLabel
                Return "Please configure a template for printing label."
            Case LabelMessages.SorryThatIDIsNotValid
                Return "Sorry, that ID Is Not valid"
            Case LabelMessages.PleaseSelectAPrinter
                Return "Please select a printer."
            Case LabelMessages.CommunicatingWithServer
                Return "Communicating with Server..."
            Case LabelMessages.SorryThatIDAndOrPINIsNotValid
                ' The trailing space after "valid." is part of the returned text and is kept by
                ' any caller that shows or appends it.
                Return "Sorry, that ID And/Or PIN Is Not valid. "
            Case LabelMessages.NoPrinterIsSelected
                Return "Label printing Is enabled And no printer Is selected."
            Case LabelMessages.NoResultsFoundTryDifferentName
                Return "No results found, please try different spelling Or name."
            Case LabelMessages.PrinterIsNotConnected
                Return "Printer Is Not connected."
            Case LabelMessages.SorryThatPINIsNotValid
                Return "Sorry, that PIN Is Not valid"
            Case LabelMessages.LabelTemplateIsNotFound
                Return "Label template Is Not found."
            Case LabelMessages.PleasePresentYourBadgeToTheReader
                Return "Please present your badge to the reader"
            Case LabelMessages.PleaseSelectYourNameFromTheListBelow
                Return "Please select your name from the list below"
            Case LabelMessages.YourInformation
                Return "YOUR INFORMATION"
            Case LabelMessages.PressConfirmToVerifyYouAreTryingToSignOut
                Return "Press confirm to verify you are currently trying to sign out."
            Case LabelMessages.YouAreSigningOut
                ' {GuestName_upper} is returned literally; nothing here substitutes it. Because
                ' its braces hold a non-numeric name, passing this text as a format string to
                ' String.Format would throw a FormatException, so any replacement has to be a
                ' plain text substitution.
                Return "YOU'RE SIGNING OUT {GuestName_upper}"
            Case LabelMessages.PleaseVerifyTheInformationBelowAndClickConfirmToContinue
                ' The doubled quotes inside the literal produce one quote character each, so the
                ' text shows CONFIRM wrapped in quotes.
                Return "Please verify the information below and click ""CONFIRM"" to continue."
            Case LabelMessages.SelectAndOrderViewColumns
                Return "Select And Order View Columns"
            Case LabelMessages.SelectTheUserToEnrollBadgeFor
                Return "Select the User to Enroll Badge for"
            Case LabelMessages.SelectUserToAssociateBadge
                Return "Select user to associate badge"
            Case LabelMessages.SelectWhoYouAreHereToSeeBelow
                Return "Select who you are here to see below"
            Case LabelMessages.SorryIDCannotBeBlankPleaseEnterAValidID
                Return "Sorry, ID cannot be blank. Please enter a valid ID."
            Case LabelMessages.SorryPINCannotBeBlankPleaseEnterAValidPIN
                Return "Sorry, PIN cannot be blank. Please enter a valid PIN."
            Case LabelMessages.SorryYourAuthenticationHasFailedPleaseTryAgain
                Return "Sorry, your authentication has failed, please try again."
            Case LabelMessages.SorryYourCustomStatusButtonHasNotBeenConfiguredPleaseContactYourEIOBoardAdministrator
                Return "Sorry, your custom status button has Not been configured.  Please contact your Sytaria Workplace administrator."
            Case LabelMessages.UnableToConnectToTheServerPleaseCheckYourConnectionSettings
                Return "Unable to connect to the server, please check your connection settings."
            Case LabelMessages.WelcomeGuest
                ' The result follows Main.g_HealthCareMode as it stands at the moment of the call:
                ' when the flag is True the patient wording is returned, otherwise the visitor
                ' wording. IIf evaluates both strings and returns Object, so the chosen text comes
                ' back through a conversion to String.
                Return IIf(Main.g_HealthCareMode, "Welcome, Patient!", "Welcome, Visitor!")

            Case LabelMessages.WelcomeFullName
                Return "Welcome"
            ' Comment and CommentText are two separate members that share the same "COMMENT:"
            ' text, so changing it here changes both.
            Case LabelMessages.Comment, LabelMessages.CommentText
                Return "COMMENT:"
            Case LabelMessages.Customer
                Return "CUSTOMER:"
            Case LabelMessages.Location
                Return "LOCATION:"
            Case LabelMessages.UserName
                Return "User Name"
            Case LabelMessages.Password
                Return "Password"
            Case LabelMessages.UserLocation
                Return "User Location"
            Case LabelMessages.FilterStatus
                Return "Filter Status"
            Case LabelMessages.SortDataBy
                Return "Sort data by"
            Case LabelMessages.UseStatusColorAsBackColorFor
                Return "Use status color as back color for"
            Case LabelMessages.FontSize
                Return "Font Size"
            Case LabelMessages.FontColor
                Return "Font Color"
            Case LabelMessages.ViewName
                Return "View Name"
            Case LabelMessages.RefreshInterval
                Return "Refresh Interval"
            Case LabelMessages.AmountOfTime
                Return "Amount of Time"
            Case LabelMessages.MappingStatus
                Return "Mapping Status"
            Case LabelMessages.Caption
                Return "Caption"
            Case LabelMessages.Company
                Return "Company"
            Case LabelMessages.Name
                Return "Name"
            Case LabelMessages.LocationName
                Return "Location Name"
            Case LabelMessages.FirstName
                Return "First Name"
            Case LabelMessages.LastName
                Return "Last Name"
            Case LabelMessages.FromDate
                Return "From Date"
            Case LabelMessages.ToDate
                Return "To Date"
            Case LabelMessages.StatusLabels
                Return "Status Labels"
            Case LabelMessages.UserIsNotAuthorizedToLogin
                Return "User Is Not authorized to login"
            Case LabelMessages.ClockLabel
                Return "Clock Label"
            Case LabelMessages.CounterLabel
                Return "Counter Label"
            Case LabelMessages.StatusBoardRefreshingLabel
                Return "Status Board Refreshing Label"
            Case LabelMessages.ShowingAllNotes
                Return "Showing All Notes"
            Case LabelMessages.ShowingUnreadNotes
                Return "Showing Unread Notes"
            Case LabelMessages.VisitorQuestionLabel
                Return "Visitor Question Label"
            Case LabelMessages.GuestRadioButtonQuestionLabel
                Return "Visitor Radio Button Question Label"
            Case LabelMessages.GuestVideoAllowSkipIfJustWatched
                Return "I just watched this video with someone else"
            Case LabelMessages.GuestSummaryDisplayText
                Return "Please view the following website before you leave"
            Case LabelMessages.VisitorConfirmationLabel
                Return "Visitor Confirmation Label"
            Case LabelMessages.SelectOptionBeforeContinuing
                Return "You must select an option."
            Case LabelMessages.SelectLocationBeforeContinuing
                Return "You must select a location."
            Case LabelMessages.EnterAnswerBeforeContinuing
                Return "A value Is required."
            Case LabelMessages.ReadWholeDocument
                Return "You must read the whole document before you proceed."
            Case LabelMessages.InvalidValue
                Return "Invalid value for this field."
            Case LabelMessages.SelectNameBeforeContinuing
                Return "Sorry, you must select a name before continuing."
            Case LabelMessages.EnterNameBeforeContinuing
                Return "Sorry, you must enter a name before continuing."
            Case LabelMessages.EnterNameBeforeSearching
                Return "Sorry, you must enter a name before searching."
            Case LabelMessages.Displaying
                Return "Displaying"
            Case LabelMessages.Sent
                Return "Sent"
            Case LabelMessages.From
                Return "From"
            Case LabelMessages.Message
                Return "Message"
            Case LabelMessages.LastUpdatedOn
                Return "Last Updated:"
            Case LabelMessages.PleaseWaitWhileSigningIn
                Return "Please wait while signing in..."
            Case LabelMessages.PleaseWaitWhileSigningOut
                Return "Please wait while signing out..."
            Case LabelMessages.SigningIn
                ' SigningIn and SigningOut return single words rather than full sentences; no
                ' sentence is built around them in this method.
                Return "in"
            Case LabelMessages.SigningOut
                Return "out"
            Case LabelMessages.YouAreSigningIn
                Return "You are signing"
            Case LabelMessages.WithTheFollowingInformation
                Return "with the following information"
            Case LabelMessages.SystemLockedForSecurity
                Return "System locked for security"
            Case LabelMessages.DOBMustBeTodayOrBefore
                Return "Sorry, DOB must be today Or before"
            Case LabelMessages.DateMustBeAfter1753
                Return "Sorry, Date must be after January 01, 1753"
            Case LabelMessages.PleaseSelectAResource
                Return "Please Select a Resource"
            Case LabelMessages.ResourceName
                ' The bracketed "[Resource Name]" in this and the following Reserving texts is
                ' returned verbatim; this method performs no substitution of the resource name.
                Return "[Resource Name]"
            Case LabelMessages.ReservingResource
                Return "Reserving [Resource Name]"
            Case LabelMessages.ReservingResourceEventTitle
                Return "Reserving [Resource Name] - Event Title"
            Case LabelMessages.ReservingResourceEventDescription
                Return "Reserving [Resource Name] - Event Description"
            Case LabelMessages.ReservingResourceEventHowLong
                Return "Reserving [Resource Name] - How Long"
            Case LabelMessages.ReservingResourceEventSelectPeople
                Return "Reserving [Resource Name] - Select People"
            Case LabelMessages.ReservingResourceEventReservedFrom
                Return "Reserving [Resource Name] - Reserved From"
            Case LabelMessages.ReservingResourceEventReservedUntil
                Return "Reserving [Resource Name] - Reserved Until"
            Case LabelMessages.ReservingResourceEventReservedFromlLabel
                Return "Starting"
            Case LabelMessages.ReservingResourceEventReservedUntilLabel
                Return "Reserved Until"
            Case LabelMessages.InUse
                Return "In Use"
            Case LabelMessages.ResourceSystemTime
                Return "[System Time in Waiting Room Display]"
            Case LabelMessages.ResourceGridRow
                Return "[Resource Grid Row]"
            Case LabelMessages.ResourceGridRowSelectedRow
                Return "[Resource Grid Selected Row]"
            Case LabelMessages.ResourceEvent
                Return "[Resource Event]"
            Case LabelMessages.PleaseEnterEventTitle
                Return "Please Enter Event Title"
            Case LabelMessages.PleaseEnterEventHowLong
                Return "Please Enter How Long"
            Case LabelMessages.PleaseEnterEventStartTime
                Return "Please Enter Event Start Time"
            Case LabelMessages.PleaseEnterValidDateRange
                Return "End date must be after the start date"
            Case LabelMessages.PleaseEnterValidTimeFormat
                Return "Please Enter Valid Time Format"
            Case LabelMessages.ResourceUnavailable
                Return "Resource Is Not available for the time you selected"
            Case LabelMessages.PleaseSign
                Return "Please sign here before continuing"
            Case LabelMessages.ErrorPleaseTakePicture
                Return "Please take a picture before continuing"
            Case LabelMessages.FixWebcam
                Return "Please contact an administrator to fix the camera"
            Case LabelMessages.SetupWebcam
                Return "Please contact an administrator to setup the camera"
            Case LabelMessages.WaitForWebcam
                Return "Please wait for the camera to load"
            Case LabelMessages.Countdown
                Return "Say cheese! Taking picture in"
            Case LabelMessages.TakePicture
                Return "Please press Take Picture And prepare for the picture to be taken"
            Case LabelMessages.PictureTaken
                Return "Proceed with signing in Or retake your picture"
            Case LabelMessages.Scanning
                Return "Scanning..."
            Case LabelMessages.ScanYourIDOrPressSignInToBegin
                Return "Scan your ID Or Press Sign In to Begin"
            Case LabelMessages.GuestSignInLoading
                Return "Loading..."
            Case LabelMessages.GuestOptionButtonFieldNoneOption
                ' GuestOptionButtonFieldNoneOption and GuestOptionListFieldNoneOption have
                ' separate cases but identical text, so editing one leaves the other unchanged.
                Return "[None Selected]"
            Case LabelMessages.GuestOptionListFieldNoneOption
                Return "[None Selected]"
            Case LabelMessages.CommPortOptionNone
                Return "[No Port Selected]"
            Case LabelMessages.RelayOptionNone
                Return "[No Relay Selected]"
            Case LabelMessages.LocationOptionsNone
                Return "[No Location Selected]"
            Case LabelMessages.GroupOptionNone
                Return "[No Group Selected]"
            Case LabelMessages.StaffQuestionNone
                Return "[No Staff Questions Selected]"
            Case LabelMessages.SecondaryLanguageComboAll
                Return "[All Available]"
            Case LabelMessages.LinkToField
                Return "[Link to Field]"
            Case LabelMessages.GuestDateTimeFieldLabelYear
                Return "Year"
            Case LabelMessages.GuestDateTimeFieldLabelMonth
                Return "Month"
            Case LabelMessages.GuestDateTimeFieldLabelDay
                Return "Day"
            Case LabelMessages.GuestVideoMustWatchWholeVideo
                Return "Sorry, you must watch the entire video before proceeding."
            Case LabelMessages.AddressQuestion
                Return "Enter Your Address"
            Case LabelMessages.Address
                Return "Address"
            Case LabelMessages.City
                Return "City"
            Case LabelMessages.State
                Return "State"
            Case LabelMessages.Zip
                Return "Zip"
            Case LabelMessages.EnterAddress
                Return "You need to enter an address"
            Case LabelMessages.EnterCity
                Return "You need to enter a city"
            Case LabelMessages.EnterState
                Return "You need to enter a state"
            Case LabelMessages.EnterZip
                Return "You need to enter a zip"
            Case LabelMessages.AddressRequred
                Return "You need to enter an address to continue"
            Case LabelMessages.ConnectionInterruptionMessage
                Return "Connection to Server Is down"
            Case LabelMessages.StatusUpdatesSaved
                Return "Status Updates will be saved"
            Case LabelMessages.LastRefreshOn
                Return "Last Refresh on"
            Case LabelMessages.PleaseSeeFrontDesk
                Return "Please See Front Desk"
            Case LabelMessages.QuickSignIn
                ' {NewStatus} is returned as literal text, not a format item filled here. As with
                ' the signing-out text, it is not a numeric placeholder, so String.Format on this
                ' string would throw; a caller must replace it by plain substitution. QuickSignOut
                ' below uses the same placeholder.
                Return "Signing you {NewStatus}.\r\nWelcome!"
            Case LabelMessages.QuickSignOut
                Return "Signing you {NewStatus}.\r\nGoodbye!"
            Case LabelMessages.QuickSignInBlocked
                Return "Please use other kiosk to sign in"

            Case LabelMessages.HereToSeeSearchRequiresMoreChars
                ' The count comes from Main.g_HereToSeeMinSearchChars when the text is requested,
                ' and the plural "s" is added only when it is greater than 1. With 3 the text is
                ' "Search requires at least 3 characters."; with 1 it is "at least 1 character.";
                ' with 0 the test fails, giving "at least 0 character."
                Return String.Format("Search requires at least {0} character{1}.", Main.g_HereToSeeMinSearchChars, IIf(Main.g_HereToSeeMinSearchChars > 1, "s", ""))

            Case LabelMessages.SignOutSearchRequiresMoreChars
                ' Same wording and pluralisation rule as the here-to-see search message, but the
                ' count is read from Main.g_SignOutMinSearchChars, so the two minimums can differ.
                Return String.Format("Search requires at least {0} character{1}.", Main.g_SignOutMinSearchChars, IIf(Main.g_SignOutMinSearchChars > 1, "s", ""))

            ' FailMessageToGuest and FailMessageToStaff share one text; the generic fail messages
            ' below pair their guest and staff members the same way.
            Case LabelMessages.FailMessageToGuest, LabelMessages.FailMessageToStaff
                Return "Your Temperature Is outside a healthy range.\r\nPlease see the front desk for further instructions."

            Case LabelMessages.GenericFailMessageToStaff, LabelMessages.GenericFailMessageToGuest
                Return "Sorry, you are not able to sign in at this kiosk at this time.\r\nPlease see an attendant for further instructions."

            Case LabelMessages.InvalidTempDataReceived
                Return "Invalid temperature data received from temperature scanner. Please scan again."
            Case LabelMessages.ErrorTempScannerDisconnected
                ' The interpolated string reads Main.dtLastTempScannerCommunication when the text
                ' is requested, so the reported time reflects the last recorded contact at that
                ' moment. The value is inserted in its default string form.
                Return $"The temperature scanner's status is Unknown. Please contact technical support. Last connected: {Main.dtLastTempScannerCommunication}."
            Case LabelMessages.SavingSettings
                Return ("Saving/Updating All Settings. Please Wait...")
            Case LabelMessages.SelectLanguage
                Return ("Please select your language preference:")
            Case LabelMessages.PrintingTemplateNamePlaceholder
                Return "[Choose or Create a new Template]"
            ' SignatureCapturedSuccessfully and PictureCapturedSuccessfully are separate cases
            ' that return the same text.
            Case LabelMessages.SignatureCapturedSuccessfully
                Return "Captured Successfully"
            Case LabelMessages.PictureCapturedSuccessfully
                Return "Captured Successfully"
            Case LabelMessages.GuestToSeeGroupNameDescriptor
                ' The leading space is part of the returned text.
                Return " Group"
            Case LabelMessages.FaceEnrollmentTitle
                Return "Facial Recognition Setup"
            Case LabelMessages.FaceEnrollmentPromptMessage
                Return "For quicker future sign-in, would you like to enroll in Facial Recognition?"
            Case LabelMessages.FacePreviouslyEnrolledPromptMessage
                Return "Would you like to retake your picture?"
            Case LabelMessages.FaceEnrollmentRetakeDirections
                Return "Confirm Photo"
            Case LabelMessages.FaceEnrollmentDirections
                Return "Please follow directions on the device."
            Case LabelMessages.FaceSignWelcomeMessage
                Return "Welcome"
            Case LabelMessages.FaceScannerErrorMessage
                Return "Unable to connect to face scanner."
            Case LabelMessages.SpecialCharsNumbersSpacesNotAllowedInVisitorName
                Return "Special characters, numbers and spaces are not allowed in Visitor name."
            Case LabelMessages.FaceAutoSyncMessage
                Return "Beginning Face Enrollment Sync. Do not shut down the kiosk or the scanner."
            Case LabelMessages.FaceLoginError
                Return "Sorry, Please Scan Your Face Again."
            Case LabelMessages.SelectTheUserToEnrollFingerprintFeatureFor
                Return "Select the user to enroll the fingerprint feature for"
            Case LabelMessages.SorryYouAreNotRegisteredOnTheSystemWouldYouLikeToEnrollYourFingerprintNow
                Return "Sorry, you are not registered on the system. Would you like to enroll your fingerprint now?"
            Case Else
                ' Any LabelMessages member without its own case returns its bare enum name, with
                ' no word splitting as the ButtonMessages overload does. A numeric value that
                ' matches no defined member returns its digits, since Enum.ToString gives the
                ' number for undefined values.
                Return msg.ToString
        End Select
    End Function

    ''' <summary>
    ''' Built-in English wording for buttons. It works like the LabelMessages overload: a member
    ''' with no case here shows its own name, split into words at each capital and without the
    ''' trailing underscore of the keyword names (Exit_, New_, Next_).
    ''' </summary>
    Public Shared Function GetDefaultText(ByVal msg As ButtonMessages) As String
        ' Explicit cases cover names that the fallback word splitting would render wrongly or that
        ' need different wording; everything else goes through the regular expression in Case
        ' Else.
        Select Case msg
            Case ButtonMessages.AdminPassword
                Return "Admin PIN"
            Case ButtonMessages.DateTimePickerSave
                Return "Save"
            Case ButtonMessages.ExitApp
                Return "Exit App"
            ' Paired members share one arrow text, so NextForward and PageForward look identical
            ' on screen, as do PreviousBackward and PageBackward below.
            Case ButtonMessages.NextForward, ButtonMessages.PageForward
                Return "Next >"
            Case ButtonMessages.PreviousBackward, ButtonMessages.PageBackward
                Return "< Previous"
            Case ButtonMessages.Removeenrollment
                Return "Remove Enrollment"
            Case ButtonMessages.ReEnroll
                Return "Re-Enroll"
            Case ButtonMessages.OneWeek
                Return "1 Week"
            Case ButtonMessages.TwoWeeks
                Return "2 Weeks"
            Case ButtonMessages.ResourceEvent30Minutes
                Return "30 Minutes"
            Case ButtonMessages.ResourceEvent1Hour
                Return "1 Hour"
            Case ButtonMessages.GuestTakePictureTake
                Return "Take Picture"
            Case ButtonMessages.GuestTakePictureRetake
                Return "Retake"
            Case ButtonMessages.GuestRadioButtonFieldYes
                Return "Yes"
            Case ButtonMessages.GuestRadioButtonFieldNo
                Return "No"
            ' GuestCancelSignInOK and ResourceOK both return "OK".
            Case ButtonMessages.GuestCancelSignInOK, ButtonMessages.ResourceOK
                Return "OK"
            Case ButtonMessages.ResourceBack
                Return "Back"
            Case ButtonMessages.ResourceEdit
                Return "Edit"
            Case Else
                ' TrimEnd removes every trailing underscore, then the pattern puts a space between
                ' each lowercase letter and the capital that follows it. For example, text such as
                ' GuestTakePictureTake would become "Guest Take Picture Take". A digit before a
                ' capital is not split, so ResourceEvent30Minutes would become "Resource
                ' Event30Minutes", and Removeenrollment would stay unchanged; those members have
                ' their own cases above.
                Return System.Text.RegularExpressions.Regex.Replace(msg.ToString.TrimEnd("_"c), "([a-z])([A-Z])", "$1 $2")
        End Select
    End Function

    ''' <summary>
    ''' Maps a PromptMessages member to its built-in English text in the same way as the
    ''' LabelMessages overload, without any registry lookup; GetRegistryText and
    ''' GetLocalizedRegistryText read stored text separately.
    ''' </summary>
    Public Shared Function GetDefaultText(ByVal msg As PromptMessages) As String
        Select Case msg
            Case PromptMessages.ErrAssigningBadgeUsernamePassword
                Return "An error occurred while assigning this badge with the supplied username and password. Please try again."
            Case PromptMessages.ErrAssigningBadgeUser
                Return "An error occurred while assigning this badge with this user. Please try again."
            Case PromptMessages.ErrClearingBadge
                Return "An error occurred while clearing this badge. Please try again."
            Case PromptMessages.AutomaticLogoffPeriodLimit
                ' The 5-second figure exists only inside this message; nothing in this method
                ' checks the actual log-off period.
                Return "Automatic log off period cannot be less than 5 seconds."
            Case PromptMessages.BadgeAssignedSuccessfully
                Return "Badge assigned successfully."
            Case PromptMessages.BadgeClearedSuccessfully
                Return "Badge cleared successfully."
            Case PromptMessages.CannotSaveWithoutColumns
                Return "Cannot save view without columns."
            Case PromptMessages.FontSizeInvalid
                Return "Font size is not valid."
            Case PromptMessages.FontSizeRequired
                Return "Font size is required."
            Case PromptMessages.GuestCompanyRequired
                Return "Visitor company is required."
            Case PromptMessages.GuestDOBRequired
                Return "Visitor date of birth is required."
            Case PromptMessages.GuestSignatureRequired
                Return "Visitor signature is required."
            Case PromptMessages.GuestContactToSeeRequired
                Return "Visitor contact to see is required."
            Case PromptMessages.GuestGroupToSeeRequired
                Return "Visitor group to see is required."
            Case PromptMessages.GuestNameRequired
                Return "Visitor name is required."
            Case PromptMessages.InvalidUsernamePassword
                Return "Invalid user name or password."
            Case PromptMessages.InvalidValue
                Return "Invalid value for this field."
            Case PromptMessages.ValueRequired
                Return "Value is required."
            Case PromptMessages.EnterValidAutomaticLogoffPeriod
                Return "Please enter a valid Automatic log off period."
            Case PromptMessages.AutoScrollTimeRequired
                Return "Auto scroll interval is required."
            Case PromptMessages.AutoScrollTimeInvalid
                Return "Auto scroll interval is not valid."
            Case PromptMessages.GroupScrollTimeRequired
                Return "Group scroll interval is required."
            Case PromptMessages.GroupScrollTimeInvalid
                Return "Group scroll interval is not valid."
            Case PromptMessages.RefreshIntervalInvalid
                Return "Refresh interval is not valid."
            Case PromptMessages.RepeatColumnsInvalid
                Return "Repeat columns by value is not valid."
            Case PromptMessages.RepeatColumnsRequired
                Return "Repeat columns by value is required."
            Case PromptMessages.ReturningTimeInvalid
                Return "Returning time is not valid."
            Case PromptMessages.ServerAddressRequired
                Return "Server Address is required."
            Case PromptMessages.SessionExpired
                Return "Session Expired, Login With a Valid User."
            ' Several prompts, such as SelectNameBeforeContinuing and InvalidValue, have matching
            ' LabelMessages entries. The two enumerations keep their texts separately, so editing
            ' one does not change the other.
            Case PromptMessages.SelectNameBeforeContinuing
                Return "Sorry, you must select a name before continuing."
            Case PromptMessages.EnterNameBeforeContinuing
                Return "Sorry, you must enter a name before continuing."
            Case PromptMessages.EnterNameBeforeSearching
                Return "Sorry, you must enter a name before searching."
            Case PromptMessages.TestConnectionSucceeded
                Return "Test Connection Succeeded."
            Case PromptMessages.TestConnectionFailed
                Return "Test Connection Failed"
            Case PromptMessages.SettingChangedOnExit
                Return "The settings have changed. Would you like to save before exiting?"
            Case PromptMessages.UserIDNumber
                Return "User ID can only contain numbers."
            Case PromptMessages.UsernameRequired
                Return "User name is required."
            Case PromptMessages.ViewNameRequired
                Return "View name is required."
            Case PromptMessages.AppAlreadyRegistered
                Return "You already registered your application successfully."
            Case PromptMessages.CommentInvalid
                Return "You must enter a valid comment."
            Case PromptMessages.RefreshTimeRequired
                Return "You must specify a refresh time."
            Case PromptMessages.AdminPasswordLimit
                ' The minimum of 4 digits appears only in the text; this method does not enforce
                ' it.
                Return "Sorry, admin password minimum length is 4 digits."
            Case PromptMessages.AdminPasswordIncorrect
                Return "Sorry, you have entered an incorrect password."
            Case PromptMessages.PasswordDoesNotMatch
                Return "Confirm Password does not match."
            Case PromptMessages.VisitorSignedInSuccessfullyAndFailedToPrint
                Return "Visitor signed in successfully but could not print the label."
            Case PromptMessages.EnterAnswerBeforeContinuing
                Return "A value is required."
            Case PromptMessages.SelectOptionBeforeContinuing
                Return "You must select an option."
            Case PromptMessages.LocationRequired
                Return "Location is required."
            Case PromptMessages.ScreeningSettingChangedOnExit
                Return "The Screening Settings were changed. Would you like to save before moving on?"
            Case PromptMessages.ValidTempHelp
                Return "The minimum and maximum valid temperatures allow you to configure an acceptable range of temperature values. Outside of this range, the kiosk should discard the reading and prompt the individual to rescan."
            Case PromptMessages.PleaseContactAnAdministratorToConfigureThePrinter
                Return "Please contact an administrator to configure the printer."
            Case PromptMessages.PrinterNameCannotBeBlank
                Return "Printer name cannot be blank."
            Case PromptMessages.PleaseContactAnAdministratorToConfigureAPrintingTemplate
                Return "Please contact an administrator to configure a printing template."
            Case PromptMessages.PrintingTemplateCannotBeFound
                Return "Printing template cannot be found."
            Case PromptMessages.PortAlreadySelected
                Return "You can't select a com port that is already selected. Please select a different com port"
            Case Else
                ' As with labels, an unmatched PromptMessages member returns its bare enum name
                ' without word splitting, and an undefined numeric value returns its digits.
                Return msg.ToString
        End Select
    End Function

    ''' <summary>
    ''' Reads the neutral, locale-independent override text for a prompt from the application's key
    ''' under HKEY_CURRENT_USER. The value name is "Prompt" followed by the enum name, so
    ''' PromptMessages.SessionExpired is stored as PromptSessionExpired.
    ''' </summary>
    Public Shared Function GetRegistryText(ByVal msg As PromptMessages) As String
        ' If the value is missing but the key exists, GetValue returns the String.Empty default.
        ' If the whole key is missing, GetValue returns Nothing, and Convert.ToString of a null
        ' Object gives an empty string. The result is therefore never Nothing: an absent override
        ' and a stored empty value both come back as "". A non-string value such as a DWORD is
        ' converted to its text, for example 5 becomes "5".
        Return Convert.ToString(Registry.GetValue("HKEY_CURRENT_USER\Software\Sytaria\EIOBoardKiosk", "Prompt" & msg.ToString, String.Empty))
    End Function

    ''' <summary>
    ''' Stores neutral override text for a prompt under the same key and value name that
    ''' GetRegistryText reads. It writes only the neutral value; the Localization subkeys read by
    ''' GetLocalizedRegistryText are not touched here.
    ''' </summary>
    Public Shared Sub SetRegistryText(ByVal msg As PromptMessages, value As String)
        ' The current value is read first so that an unchanged text causes no registry write. VB
        ' string comparison treats Nothing and an empty string as equal, so passing Nothing or ""
        ' when no value is stored skips the write entirely and no value is created.
        If GetRegistryText(msg) <> value Then
            ' Registry.SetValue creates the key path if it does not exist yet, and a String
            ' argument is stored as a registry string value. Convert.ToString on a String returns
            ' the same string.
            Registry.SetValue("HKEY_CURRENT_USER\Software\Sytaria\EIOBoardKiosk", "Prompt" & msg.ToString, Convert.ToString(value))
        End If
    End Sub

    ''' <summary>
    ''' Returns the prompt's override text for a locale, read from a subkey named by
    ''' locale.localeIdentifier() under the application's Localization key, using the same value
    ''' name as the neutral text. For PromptMessages.SessionExpired it looks for
    ''' PromptSessionExpired in that locale subkey and, failing that, in the neutral key.
    ''' </summary>
    Public Shared Function GetLocalizedRegistryText(ByVal msg As PromptMessages, locale As BDLocale) As String
        ' With no locale the localization key is never opened, and the result is exactly what
        ' GetRegistryText returns.
        If locale Is Nothing Then Return GetRegistryText(msg)
        ' Registry.GetValue returns Nothing, not the default, when the subkey itself is missing.
        ' So if there is no Localization key for this locale, the neutral text is used instead.
        ' The neutral fallback also applies when the locale subkey exists but has no value with
        ' this name. A value that is stored but
        ' empty also comes back as an empty string. The neutral text is read from the registry on
        ' every call, even when the localized value exists.
        Dim neutralText As String = GetRegistryText(msg)
        ' Two separate mechanisms supply the fallback. GetValue's default argument handles a
        ' missing value inside an existing locale subkey, and the If operator handles GetValue
        ' returning Nothing when the subkey is absent. When neither the localized nor the neutral
        ' value is stored, the neutral fallback is itself "", so the result is an empty string
        ' rather than the GetDefaultText wording.
        Return Convert.ToString(If(Registry.GetValue("HKEY_CURRENT_USER\Software\Sytaria\EIOBoardKiosk\Localization\" & locale.localeIdentifier(), "Prompt" & msg.ToString, neutralText), neutralText))
    End Function

End Class
