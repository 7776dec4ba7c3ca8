' Copies the organization's older global guest check-in settings onto a question profile and makes
' that profile the active one on this machine. MigrateQuestionProfile picks a source profile and
' clones it under a name from GenerateUniqueProfileName. It then finds the clone's questions by
' setting type or mapped column and writes the module's g_ settings into their display and
' required flags and into two extended-property lists. The collected changes are saved in
' parallel, after which the new profile id goes to the registry and the migration flag is set.
' Every value it reads comes from module-level globals, so those must already be loaded when it
' runs.
Option Explicit On

Imports System.ServiceModel
Imports AForge.Video
Imports AForge.Video.DirectShow
Imports DAEIOBoard.BasicData
Imports System.ServiceModel.Security
Imports System.IO
Imports System.Linq
Imports System.Web.Services
Imports HelperLibrary
Imports Microsoft.Win32

Partial Module Main

    ''' <summary>
    ''' Selects which visitor fields identify a returning guest; NameAndDOB also forces the
    ''' date-of-birth question to be shown and required during migration.
    ''' </summary>
    Public Enum UniqueVisitorFilters
        Name = 1
        NameAndDOB = 2
    End Enum

    ''' <summary>
    ''' Runs at most once per organization: a missing organization and a completed migration both
    ''' end in MarkQuestionProfileAsMigrated(1), and ShouldMigrateQuestionProfile gates every other
    ''' call.
    ''' </summary>
    Public Sub MigrateQuestionProfile()
        ' Organization ids of zero or below are treated as unset, and the profile is flagged as
        ' migrated even though nothing was cloned.
        If g_OrganizationSys <= 0 Then
            'if there is no valid organization ID then do nothing
            MarkQuestionProfileAsMigrated(1)
            Exit Sub
        End If

        If Not ShouldMigrateQuestionProfile() Then Exit Sub

        Dim defaultProfile As BDQuestionProfile = Nothing
        Dim guestCheckInQuestion As BDQuestion

        Dim questionProfiles As New List(Of BDQuestionProfile)

        'Container to hold question extended properties and changed questions to be updated
        Dim questionExtendedProperties As New List(Of BDQuestionExtendedProperty)
        ' Holds web page settings keyed by CustomColumnSys rather than QuestionSys, so they are
        ' stored per custom column and not per question.
        Dim customColExtendedProperties As New List(Of BDCustomColumnExtendedProperty)
        ' Collects every question whose DisplayQuestion or Required value was overwritten, so that
        ' all of them are saved in a single InsertUpdateQuestions call.
        Dim changedQuestions As New List(Of BDQuestion)

        If g_OrganizationSys <= 0 Then
            Throw New Exception("Invalid organization.")
        Else
            ' Loads every profile of the organization; the same list chooses the source profile
            ' and checks new names for uniqueness.
            questionProfiles = daBoard.GetQuestionProfilesEx(g_OrganizationSys, Nothing, False, False)

            ' The source profile is chosen in order: the locally active id, then the profile
            ' flagged DefaultProfile, then the first one returned. For example, if the active id
            ' is 7 but no profile has id 7, the default-flagged profile is used.
            If g_ActiveQuestionProfile > 0 Then
                defaultProfile = questionProfiles.FirstOrDefault(Function(x) x.QuestionProfileSys = g_ActiveQuestionProfile)
            End If

            If defaultProfile Is Nothing Then
                defaultProfile = questionProfiles.FirstOrDefault(Function(x) x.DefaultProfile = True)
            End If

            If defaultProfile Is Nothing Then
                defaultProfile = questionProfiles.FirstOrDefault()
            End If

            ' An organization with no profiles at all ends here, and the exception propagates to
            ' the caller.
            If defaultProfile Is Nothing Then Throw New Exception("Invalid active question profile.")

            ' The clone's name is derived from the chosen profile's name plus this machine's name,
            ' so each machine gets its own copy.
            Dim newProfileName As String = GenerateUniqueProfileName(questionProfiles, defaultProfile.ProfileName)
            ' Only the id of the clone result is used here; the profile is read again below with
            ' different flags, and the Questions searched afterwards come from that second read.
            Dim newProfile As BDQuestionProfile = daBoard.CloneQuestionProfile(g_OrganizationSys,
                                                                               newProfileName,
                                                                               defaultProfile.QuestionProfileSys
                                                                               ).ToList(Of BDQuestionProfile).FirstOrDefault
            If newProfile Is Nothing Then Throw New Exception("Failed to clone active question profile.")

            newProfile = daBoard.GetQuestionProfilesEx(g_OrganizationSys, newProfile.QuestionProfileSys, True, False).FirstOrDefault

            '------------------------Start of migration ----------------------------------

            'Migrate file accepted type
            guestCheckInQuestion = newProfile.Questions.FirstOrDefault(Function(x) CType(x.CustomColumn.SettingValueType, DAEIOBoard.SettingValueTypes) = DAEIOBoard.SettingValueTypes.FileAcceptedType)

            ' Each block below uses FirstOrDefault, so only the first matching question receives
            ' the settings, and a profile without such a question skips that group silently.
            If Not guestCheckInQuestion Is Nothing Then
                ' Option-type settings are stored as their Integer values through CInt.
                questionExtendedProperties.AddUpdateValue(guestCheckInQuestion.QuestionSys, DAEIOBoard.ExtendedProperties.Guest_FileAcceptedType, CInt(g_GuestFileAcceptedOption))
            End If

            'Migrate webcam and picture settings
            guestCheckInQuestion = newProfile.Questions.FirstOrDefault(Function(x) x.CustomColumn.SettingValueType = DAEIOBoard.SettingValueTypes.Picture)

            If Not guestCheckInQuestion Is Nothing Then
                questionExtendedProperties.AddUpdateValue(guestCheckInQuestion.QuestionSys, DAEIOBoard.ExtendedProperties.Guest_PictureCountdownEnabled, g_WebcamEnableCountdown)
                questionExtendedProperties.AddUpdateValue(guestCheckInQuestion.QuestionSys, DAEIOBoard.ExtendedProperties.Guest_PictureCountdown, g_Countdown)
                questionExtendedProperties.AddUpdateValue(guestCheckInQuestion.QuestionSys, DAEIOBoard.ExtendedProperties.Guest_PictureExistsOption, CInt(g_GuestPictureExistsOption))

                ' The old global webcam switch and the picture requirement become the question's
                ' own visibility and required flags.
                guestCheckInQuestion.DisplayQuestion = g_WebcamEnabled
                guestCheckInQuestion.Required = g_RequirePicture

                changedQuestions.Add(guestCheckInQuestion)
            End If

            'Migrate name settings
            guestCheckInQuestion = newProfile.Questions.FirstOrDefault(Function(x) x.CustomColumn.MappedColumn = DAEIOBoard.CustomColumnMappedColumn.identity_name_or_first_name OrElse
                                                                                       x.CustomColumn.MappedColumn = DAEIOBoard.CustomColumnMappedColumn.tbl_resource_mas_last_name)
            ' The lookup matches either the first-name or the last-name column, and only whichever
            ' of the two comes first in Questions gets the type-ahead and split-name properties.
            If Not guestCheckInQuestion Is Nothing Then
                questionExtendedProperties.AddUpdateValue(guestCheckInQuestion.QuestionSys, DAEIOBoard.ExtendedProperties.Guest_SearchTypeAheadEnabled, g_GuestNameSearchTypeAheadEnabled)
                questionExtendedProperties.AddUpdateValue(guestCheckInQuestion.QuestionSys, DAEIOBoard.ExtendedProperties.Guest_SplitName, g_GuestNameSplitEnabled)
            End If

            'Migrate company settings
            guestCheckInQuestion = newProfile.Questions.FirstOrDefault(Function(x) x.CustomColumn.MappedColumn = DAEIOBoard.CustomColumnMappedColumn.tbl_resource_mas_company)
            If Not guestCheckInQuestion Is Nothing Then
                questionExtendedProperties.AddUpdateValue(guestCheckInQuestion.QuestionSys, DAEIOBoard.ExtendedProperties.Guest_Company_SearchTypeAheadEnabled, g_GuestCompanySearchTypeAheadEnabled)

                ' The company question takes its visibility, required flag and type-ahead setting
                ' from the three global company options.
                guestCheckInQuestion.DisplayQuestion = g_GuestCompanyEnabled
                guestCheckInQuestion.Required = g_GuestCompanyRequired

                changedQuestions.Add(guestCheckInQuestion)
            End If

            'Migrate location setting
            guestCheckInQuestion = newProfile.Questions.FirstOrDefault(Function(x) x.CustomColumn.MappedColumn = DAEIOBoard.CustomColumnMappedColumn.identity_location_sys)

            ' Location has no extended properties, so only its display and required flags are
            ' migrated.
            If Not guestCheckInQuestion Is Nothing Then
                guestCheckInQuestion.DisplayQuestion = g_GuestLocationEnabled
                guestCheckInQuestion.Required = g_GuestLocationRequired

                changedQuestions.Add(guestCheckInQuestion)
            End If

            'Migrate Date of birth
            guestCheckInQuestion = newProfile.Questions.FirstOrDefault(Function(x) x.CustomColumn.MappedColumn = DAEIOBoard.CustomColumnMappedColumn.tbl_resource_mas_date_of_birth)

            If Not guestCheckInQuestion Is Nothing Then
                ' A NameAndDOB filter needs a birth date to tell visitors apart, so it forces both
                ' flags on. For example, with g_GuestDOBEnabled False and the filter at
                ' NameAndDOB, the question is still displayed and required.
                guestCheckInQuestion.DisplayQuestion = g_GuestDOBEnabled OrElse g_GuestUniqueVisitorFilter = UniqueVisitorFilters.NameAndDOB
                guestCheckInQuestion.Required = g_GuestDOBRequired OrElse g_GuestUniqueVisitorFilter = UniqueVisitorFilters.NameAndDOB

                changedQuestions.Add(guestCheckInQuestion)
            End If

            'Migrate assign id setting
            guestCheckInQuestion = newProfile.Questions.FirstOrDefault(Function(x) x.CustomColumn.MappedColumn = DAEIOBoard.CustomColumnMappedColumn.tbl_resource_mas_can_assign_resource OrElse
                                                                                       x.CustomColumn.MappedColumn = DAEIOBoard.CustomColumnMappedColumn.tbl_resource_mas_can_terminate_resource)

            ' Matches either the can-assign or the can-terminate column, and only its visibility
            ' is migrated.
            If Not guestCheckInQuestion Is Nothing Then
                guestCheckInQuestion.DisplayQuestion = g_GuestAssignIDEnabled

                changedQuestions.Add(guestCheckInQuestion)
            End If

            'Migrate host profile setting
            guestCheckInQuestion = newProfile.Questions.FirstOrDefault(Function(x) CType(x.CustomColumn.SettingValueType, DAEIOBoard.SettingValueTypes) = DAEIOBoard.SettingValueTypes.HostProfile)

            If Not guestCheckInQuestion Is Nothing Then
                ' Stores the profile id used by the here-to-see selection as a property of the
                ' host question.
                questionExtendedProperties.AddUpdateValue(guestCheckInQuestion.QuestionSys, DAEIOBoard.ExtendedProperties.Guest_HostProfileSysID, g_GuestHereToSeeProfileSys)

                guestCheckInQuestion.DisplayQuestion = g_GuestHereToSeeEnabled

                changedQuestions.Add(guestCheckInQuestion)
            End If

            'Migrate signature setting
            guestCheckInQuestion = newProfile.Questions.FirstOrDefault(Function(x) CType(x.CustomColumn.SettingValueType, DAEIOBoard.SettingValueTypes) = DAEIOBoard.SettingValueTypes.Signature)

            ' Signature keeps its exist-option as an Integer property and takes its visibility and
            ' required flags from the global signature options.
            If Not guestCheckInQuestion Is Nothing Then
                questionExtendedProperties.AddUpdateValue(guestCheckInQuestion.QuestionSys, DAEIOBoard.ExtendedProperties.Guest_SignatureExistOption, CInt(g_GuestSignatureExistOption))

                guestCheckInQuestion.DisplayQuestion = g_GuestSignatureEnabled
                guestCheckInQuestion.Required = g_GuestSignatureRequired

                changedQuestions.Add(guestCheckInQuestion)
            End If

            'Migrate video settings
            guestCheckInQuestion = newProfile.Questions.FirstOrDefault(Function(x) CType(x.CustomColumn.SettingValueType, DAEIOBoard.SettingValueTypes) = DAEIOBoard.SettingValueTypes.EmbeddedVideos)

            ' All ten video playback and skip settings become per-question properties on the first
            ' embedded-video question.
            If Not guestCheckInQuestion Is Nothing Then
                questionExtendedProperties.AddUpdateValue(guestCheckInQuestion.QuestionSys, DAEIOBoard.ExtendedProperties.Guest_Video_Force_Watch, g_GuestVideoForceWatch)
                questionExtendedProperties.AddUpdateValue(guestCheckInQuestion.QuestionSys, DAEIOBoard.ExtendedProperties.Guest_Video_Allow_Skip_After_Watching_For_X_Minutes, g_GuestVideoAllowSkipIfWatchedXMinutes)
                questionExtendedProperties.AddUpdateValue(guestCheckInQuestion.QuestionSys, DAEIOBoard.ExtendedProperties.Guest_Video_Minutes_To_Allow_Skip, g_GuestVideoMinutesToAllowSkip)
                questionExtendedProperties.AddUpdateValue(guestCheckInQuestion.QuestionSys, DAEIOBoard.ExtendedProperties.Guest_Video_Allow_Skip_After_Watched_Once, g_GuestVideoAllowSkipIfAlreadyWatched)
                questionExtendedProperties.AddUpdateValue(guestCheckInQuestion.QuestionSys, DAEIOBoard.ExtendedProperties.Guest_Video_Allow_Media_Control, g_GuestVideoAllowMediaControl)
                questionExtendedProperties.AddUpdateValue(guestCheckInQuestion.QuestionSys, DAEIOBoard.ExtendedProperties.Guest_Video_Play_Immediately, g_GuestVideoPlayImmediately)
                questionExtendedProperties.AddUpdateValue(guestCheckInQuestion.QuestionSys, DAEIOBoard.ExtendedProperties.Guest_Video_Play_Fullscreen, g_GuestVideoPlayFullscreen)
                questionExtendedProperties.AddUpdateValue(guestCheckInQuestion.QuestionSys, DAEIOBoard.ExtendedProperties.Guest_Video_Auto_progress_page_after_completion, g_GuestVideoAutoProgressPageOnCompletion)
                questionExtendedProperties.AddUpdateValue(guestCheckInQuestion.QuestionSys, DAEIOBoard.ExtendedProperties.Guest_Video_Only_play_if_the_last_watched_was_not_within_the_last_X_days, g_GuestVideoDontShowIfWatchedRecently)
                questionExtendedProperties.AddUpdateValue(guestCheckInQuestion.QuestionSys, DAEIOBoard.ExtendedProperties.Guest_Video_Days_After_Wait_To_Watch_Again, g_GuestVideoDaysUntilShownAgain)

                guestCheckInQuestion.DisplayQuestion = g_GuestVideoEnabled
                ' The video question is never required after migration, whatever the older
                ' settings held.
                guestCheckInQuestion.Required = False

                changedQuestions.Add(guestCheckInQuestion)
            End If

            'Migrate web page
            guestCheckInQuestion = newProfile.Questions.FirstOrDefault(Function(x) CType(x.CustomColumn.SettingValueType, DAEIOBoard.SettingValueTypes) = DAEIOBoard.SettingValueTypes.Url)

            If Not guestCheckInQuestion Is Nothing Then
                ' The full-screen flag is always written as 1, and the URL is copied from the
                ' question's own DefaultValue instead of a global setting.
                customColExtendedProperties.AddUpdateValue(guestCheckInQuestion.CustomColumnSys, DAEIOBoard.ExtendedProperties.Guest_Web_Page_IsFullScreen, 1)
                customColExtendedProperties.AddUpdateValue(guestCheckInQuestion.CustomColumnSys, DAEIOBoard.ExtendedProperties.Guest_Web_Page_URL, guestCheckInQuestion.DefaultValue)

                guestCheckInQuestion.DisplayQuestion = g_GuestWebPageEnabled

                changedQuestions.Add(guestCheckInQuestion)
            End If

            'Save changes made above to database
            Dim saveTasks As New List(Of Task) From {
                Task.Factory.StartNew(Sub() daBoard.InsertUpdateQuestions(changedQuestions.ToArray)),
                Task.Factory.StartNew(Sub() daBoard.SaveExtendedPropertiesValues(questionExtendedProperties)),
                Task.Factory.StartNew(Sub() daBoard.SaveExtendedPropertiesValues(customColExtendedProperties))
                }
            ' The three saves run concurrently and must not touch shared lists. WaitAll blocks
            ' until all of them finish, and if any save throws it raises an AggregateException, so
            ' the registry and the migration flag below stay unchanged.
            Task.WaitAll(saveTasks.ToArray)

            'Modify local profile id
            g_ActiveQuestionProfile = newProfile.QuestionProfileSys
            ' The new id is written under the QuestionProfile value of EBRegistryKey so it is used
            ' as the active profile after a restart.
            Registry.SetValue(EBRegistryKey, "QuestionProfile", g_ActiveQuestionProfile)

            'Save that database was migrated so it won't be repeated
            MarkQuestionProfileAsMigrated(1)
        End If


    End Sub

    ''' <summary>
    ''' Builds "&lt;base&gt; - &lt;machine&gt;" and appends " (n)" until the name matches no
    ''' existing profile, ignoring case. profileName must not be Nothing. For example, with machine
    ''' KIOSK1, "Lobby (2) - KIOSK1" becomes "Lobby - KIOSK1", and if that name is taken the result
    ''' is "Lobby - KIOSK1 (1)".
    ''' </summary>
    Private Function GenerateUniqueProfileName(profiles As List(Of BDQuestionProfile), profileName As String) As String
        ' Removes an earlier machine suffix together with everything after it, so cloning a clone
        ' does not stack suffixes.
        If profileName.Contains(" - " & Environment.MachineName) Then
            profileName = profileName.Substring(0, profileName.IndexOf(" - " & Environment.MachineName)).Trim
        End If

        ' Removes a trailing counter; any name that ends in ")" is cut at its last " (", so "Hall
        ' (East)" becomes "Hall".
        If profileName.Contains(" (") AndAlso profileName.EndsWith(")") Then
            profileName = profileName.Substring(0, profileName.LastIndexOf(" (")).Trim
        End If

        profileName = profileName & " - " & Environment.MachineName

        Dim currentProfileName As String = profileName

        ' Counters start at 1 and rise until a free name appears, which always happens because the
        ' profile list is finite; an empty list returns the base name unchanged.
        Dim index As Integer = 1

        While profiles.Where(Function(x)
                                 Return String.Equals(x.ProfileName, currentProfileName, StringComparison.InvariantCultureIgnoreCase)
                             End Function).Count > 0
            currentProfileName = String.Format("{0} ({1})", profileName, index)

            index += 1
        End While

        Return currentProfileName
    End Function

#Region " Structures "

    ''' <summary>
    ''' Struct SYSTEMTIME
    ''' </summary>
    <System.Runtime.InteropServices.StructLayoutAttribute(System.Runtime.InteropServices.LayoutKind.Sequential)> _
    Public Structure SYSTEMTIME
        ''' <summary>
        ''' The w year
        ''' </summary>
        Public wYear As System.Int16
        ''' <summary>
        ''' The w month
        ''' </summary>
        Public wMonth As System.Int16
        ''' <summary>
        ''' The w day of week
        ''' </summary>
        Public wDayOfWeek As System.Int16
        ''' <summary>
        ''' The w day
        ''' </summary>
        Public wDay As System.Int16
        ''' <summary>
        ''' The w hour
        ''' </summary>
        Public wHour As System.Int16
        ''' <summary>
        ''' The w minute
        ''' </summary>
        Public wMinute As System.Int16
        ''' <summary>
        ''' The w second
        ''' </summary>
        Public wSecond As System.Int16
        ''' <summary>
        ''' The w milliseconds
        ''' </summary>
        Public wMilliseconds As System.Int16
    End Structure

#End Region ' Structures

    Public Enum frmUserNamePasswordType
        FingerprintLogin
        CardLogin
    End Enum

End Module
