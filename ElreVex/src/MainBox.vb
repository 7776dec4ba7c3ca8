' These helpers serve a kiosk's main module. They fill a shared here-to-see detail table once,
' turn registry-based here-to-see settings into a database profile, and wrap cache loads and saves
' with logging and a message box. They also migrate question settings held in globals onto a clone
' of the active question profile. The registry under EBRegistryKey records what has already run:
' one flag for the here-to-see conversion and a version number for the question migration. The
' conversion stores g_GuestHereToSeeProfileSys, and the migration later copies that value onto the
' here-to-see question. The activation handler reuses ActivateForm to bring the kiosk forward.
Imports System.Collections.Generic
Imports DAEIOBoard
Imports DAEIOBoard.BasicData
Imports HelperLibrary
Imports Microsoft.Win32
Imports Newtonsoft.Json
Imports SerialPortLibrary
Imports WpfUserControls
Imports WpfUserControls.WinForms
Imports ElreVex.Main
Imports System.ComponentModel

Partial Module Main
    ''' <summary>
    ''' Queries the details only while the shared list is still empty and a profile is present. If
    ''' the result is empty or has no tables, the list stays Nothing, so the next call queries
    ''' again.
    ''' </summary>
    Sub SetGuestHereToSeeProfileDetails()
        If g_GuestHereToSeeList Is Nothing AndAlso g_GuestHereToSeeProfile IsNot Nothing Then
            Dim dsGuestHereToSee = daBoard.GetGuestHereToSeeProfileDetails(g_GuestHereToSeeProfileSys)

            ' Only the first table is kept as the detail list.
            If dsGuestHereToSee IsNot Nothing AndAlso dsGuestHereToSee.Tables.Count > 0 Then
                g_GuestHereToSeeList = dsGuestHereToSee.Tables(0)
            Else
                g_GuestHereToSeeList = Nothing
            End If

            ' Any error the data access layer recorded is shown to the user. It is checked after
            ' the assignment, so whatever was loaded is kept either way.
            If o.DataAccess.exFromLoadSQL IsNot Nothing Then
                AdvMessageBox.Show(o.DataAccess.exFromLoadSQL)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Copies the registry filter settings into one new here-to-see profile, then copies the
    ''' device's filter entities into it as profile details.
    ''' </summary>
    Sub ConvertOldGuestHereToSeeProfile()
        '1. ** will only handle filters.  sites/zones will still reside in the old registry key

        '2. create a profile with all the current info
        '2b. create only 1 profile

        Dim intResError As Integer = -1
        Dim strProfileName As String = "Converted Profile"
        Dim intOrgSys As Integer = g_OrganizationSys
        ' 1 is passed as the fallback for both the filter type and the display option when the
        ' registry value is absent.
        Dim intFilterType As Integer = CInt(GetRegistrySettingValue("GuestContactToSeeOption", 1, EBRegistryKey))

        Dim intDisplayOption As Integer = CInt(GetRegistrySettingValue("GuestContactToSeeDisplayOption", 1, EBRegistryKey))
        Dim intOrderNum As Integer = 1
        ' IIf turns the stored Boolean into the 1/0 flag the insert takes.
        Dim intEnabled As Integer = IIf(CBool(GetRegistrySettingValue("GuestContactStatusEnabled", False, EBRegistryKey)), 1, 0)

        Try
            ' The new key is read from the first row of the first table. A missing table, row or
            ' column throws here and is only logged.
            intResError = daBoard.InsertGuestHereToSeeProfile(strProfileName, intOrgSys, intFilterType, intDisplayOption, intOrderNum, intEnabled).Tables(0).Rows(0).Item("GuestHereToSeeProfileSys")
        Catch ex As Exception
            Log.WriteLine(ex)
        End Try

        ' The converted flag is written even when the insert failed, so the conversion is not
        ' attempted again on that failure.
        Registry.SetValue(EBRegistryKey, "GuestHereToSeeProfileHasBeenConverted", True)

        ' Only a real key becomes the active here-to-see profile, and it is persisted for later
        ' runs.
        If intResError >= 0 Then
            g_GuestHereToSeeProfileSys = intResError
            Registry.SetValue(EBRegistryKey, "GuestHereToSeeProfileSys", g_GuestHereToSeeProfileSys)

            Try
                ' Filters are copied only when this device has a positive key; otherwise the
                ' profile is left without details.
                If g_DeviceInfoSys > 0 Then
                    ' Both numbers pass through DBInNum before they are embedded in the statement
                    ' text. The filter type read from the registry selects which device filters
                    ' come back.
                    Dim strSQL = $"EXEC dbo.eb_GetDeviceFilters @DeviceInfoSys = {o.DataAccess.DBInNum(g_DeviceInfoSys, False)}, @DeviceFilterTypeSys = {o.DataAccess.DBInNum(intFilterType, False)} "
                    Dim ds = o.DataAccess.LoadSQLFromWeb(strSQL)

                    ' Every guard must hold, including an EntitySys column, before any rows are
                    ' read.
                    If ds IsNot Nothing AndAlso ds.Tables.Count > 0 AndAlso ds.Tables(0).Rows.Count > 0 AndAlso ds.Tables(0).Columns.Contains("EntitySys") Then
                        ' CInt on a DBNull EntitySys throws. The catch below logs it, and no
                        ' details are inserted for the profile.
                        Dim listEntitySys As List(Of Integer) = ds.Tables(0).Rows.Cast(Of Object).Select(Function(row) CInt(row!EntitySys)).ToList()

                        If listEntitySys IsNot Nothing AndAlso listEntitySys.Count > 0 Then
                            ' Details are stored under the new profile key with the same filter
                            ' type that was used for the lookup.
                            daBoard.InsertGuestHereToSeeProfileDetails(intResError, intFilterType, listEntitySys)
                        End If
                    End If
                End If

            Catch ex As Exception
                Log.WriteLine(ex)
            End Try
        End If
    End Sub




    ''' <summary>
    ''' Always returns result.Data, even after an error was logged and shown, so callers must handle
    ''' a Nothing or partial DataSet.
    ''' </summary>
    Public Function LoadFromCache(ByVal dataSetName As DSName) As DataSet
        Dim result = daBoard.LoadDataFromCache(dataSetName, True)
        If result.Error IsNot Nothing Then
            Log.WriteLine(result.Error)
            AdvMessageBox.Show(result.Error, $"Error while loading {dataSetName.ToString()} from cache", AdvMessageBoxIcon.Error)
        End If
        Return result.Data
    End Function

    ''' <summary>
    ''' No return type is declared, so the result comes back as Object. Errors are reported the same
    ''' way as in LoadFromCache.
    ''' </summary>
    Public Function SaveToCache(ByVal dataSetName As DSName, ByVal data As DataSet)
        Dim result = daBoard.SaveDataToCache(dataSetName, data, True)
        If result.Error IsNot Nothing Then
            Log.WriteLine(result.Error)
            AdvMessageBox.Show(result.Error, $"Error while saving {dataSetName.ToString()} to cache", AdvMessageBoxIcon.Error)
        End If
        Return result.Data
    End Function

    ''' <summary>
    ''' Does nothing for a missing or disposed form. From another thread, BeginInvoke queues the
    ''' activation on the form's UI thread and returns without waiting.
    ''' </summary>
    Public Sub ActivateForm(ByVal form As Form)
        If form Is Nothing OrElse form.IsDisposed Then Return
        If form.InvokeRequired Then
            form.BeginInvoke(New MethodInvoker(Sub() form.Activate()))
        Else
            form.Activate()
        End If
    End Sub

#Region "Question Profile Migration"

    ''' <summary>
    ''' Decides whether the question migration still has to run by comparing the stored version with
    ''' 1. A blank value returns True. Text that does not parse leaves 0, which also returns True. A
    ''' stored "1" parses to 1, which is not below 1, so it returns False.
    ''' </summary>
    Private Function ShouldMigrateQuestionProfile() As Boolean
        Dim migrationVersion As String = GetRegistrySettingValue("QuestionProfileMigrationVersion", 0, EBRegistryKey)
        If String.IsNullOrWhiteSpace(migrationVersion) Then Return True
        Dim migrationVersionInt = 0
        Int32.TryParse(migrationVersion, migrationVersionInt)
        Return migrationVersionInt < 1
    End Function

    ''' <summary>
    ''' Stored as a string, which ShouldMigrateQuestionProfile parses back.
    ''' </summary>
    Private Sub MarkQuestionProfileAsMigrated(Optional ByVal ver As Integer = 1)
        Registry.SetValue(EBRegistryKey, "QuestionProfileMigrationVersion", ver.ToString())
    End Sub

    ''' <summary>
    ''' Clones the active question profile, copies the legacy global settings onto the clone's
    ''' questions and extended properties, saves them, then switches to the clone. Without an
    ''' organization, the migration is marked done at once and does no work.
    ''' </summary>
    Public Sub MigrateQuestionProfile()
        If g_OrganizationSys <= 0 Then
            MarkQuestionProfileAsMigrated()
            Return
        End If
        If Not ShouldMigrateQuestionProfile() Then Return

        'Load profiles
        Dim activeProfile As BDQuestionProfile = Nothing
        Dim profiles As New List(Of BDQuestionProfile)
        Dim question As BDQuestion
        Dim e_extProps As New List(Of BDQuestionExtendedProperty)
        Dim c_extProps As New List(Of BDCustomColumnExtendedProperty)
        Dim clonedOrTouchedQuestions As New List(Of BDQuestion)
        If g_OrganizationSys <= 0 Then Throw New Exception("Invalid organization.")
        ' Every profile of the organization is loaded. The list is used both to find the active
        ' profile and to keep the clone's name unique.
        profiles = daBoard.GetQuestionProfilesEx(g_OrganizationSys, Nothing, False, False)

        'Find active profile
        If g_ActiveQuestionProfile > 0 Then
            ' Picks the stored active profile first, then the default profile, then the first one.
            ' An empty list throws. Exceptions leave this method before the version is marked, so
            ' the migration runs again next time.
            activeProfile = profiles.FirstOrDefault(Function(x) x.QuestionProfileSys = g_ActiveQuestionProfile)
        End If
        If activeProfile Is Nothing Then
            activeProfile = profiles.FirstOrDefault(Function(x) x.DefaultProfile)
        End If
        If activeProfile Is Nothing Then
            activeProfile = profiles.FirstOrDefault()
        End If
        If activeProfile Is Nothing Then Throw New Exception("Invalid active question profile.")

        'Clone active profile
        Dim cloneName = GenerateUniqueProfileName(profiles, activeProfile.ProfileName)
        ' The clone call returns rows that are converted to profiles. The clone is then reloaded
        ' by its new key, and that reloaded copy is what the steps below edit. If the reload finds
        ' nothing, the following lookups fail on Nothing.
        Dim clonedProfile As BDQuestionProfile = daBoard.CloneQuestionProfile(g_OrganizationSys, cloneName, activeProfile.QuestionProfileSys).ToList(Of BDQuestionProfile)().FirstOrDefault()
        If clonedProfile Is Nothing Then Throw New Exception("Failed to clone active question profile.")
        clonedProfile = daBoard.GetQuestionProfilesEx(g_OrganizationSys, clonedProfile.QuestionProfileSys, True, False).FirstOrDefault()

        'Migrate preview video
        question = clonedProfile.Questions.FirstOrDefault(Function(x) x.CustomColumn.SettingValueType = CustomColumnSettingValueTypes.PreviewVideo)
        If question IsNot Nothing Then
            ' Preview video only gets an extended property. Its question fields are unchanged, so
            ' it is not added to the list of questions to save.
            e_extProps.AddUpdateValue(Of Integer)(question.QuestionSys, ExtendedProperties.PreviewVideoCheckInOptionValue, g_GuestFileAcceptedOption)
        End If

        'Migrate pre-registered visitor
        question = clonedProfile.Questions.FirstOrDefault(Function(x) x.CustomColumn.SettingValueType = SettingValueTypes.PreRegisteredVisitor)
        If question IsNot Nothing Then
            e_extProps.AddUpdateValue(Of Boolean)(question.QuestionSys, ExtendedProperties.PreRegisteredVisitorEnableCountdown, g_WebcamEnableCountdown)
            e_extProps.AddUpdateValue(Of Integer)(question.QuestionSys, ExtendedProperties.PreRegisteredVisitorCountdownNumberOfSeconds, g_Countdown)
            e_extProps.AddUpdateValue(Of Integer)(question.QuestionSys, ExtendedProperties.PreRegisteredVisitorAllowEditPicture, g_GuestPictureExistsOption)
            question.DisplayQuestion = g_WebcamEnabled
            question.Required = g_RequirePicture
            clonedOrTouchedQuestions.Add(question)
        End If

        'Migrate visitor name
        question = clonedProfile.Questions.FirstOrDefault(Function(x) x.CustomColumn.MappedColumn = CustomColumnMappedColumn.VisitorNameFirst OrElse x.CustomColumn.MappedColumn = CustomColumnMappedColumn.VisitorNameLast)
        If question IsNot Nothing Then
            e_extProps.AddUpdateValue(Of Boolean)(question.QuestionSys, ExtendedProperties.VisitorNameEnableTypeAhead, g_GuestNameSearchTypeAheadEnabled)
            e_extProps.AddUpdateValue(Of Boolean)(question.QuestionSys, ExtendedProperties.VisitorNameSplitNameAndPrefix, g_GuestNameSplitEnabled)
        End If

        'Migrate company name
        question = clonedProfile.Questions.FirstOrDefault(Function(x) x.CustomColumn.MappedColumn = CustomColumnMappedColumn.CompanyName)
        If question IsNot Nothing Then
            e_extProps.AddUpdateValue(Of Boolean)(question.QuestionSys, ExtendedProperties.CompanyNameEnableTypeAhead, g_GuestCompanySearchTypeAheadEnabled)
            ' The unique visitor filter overrides the flags. With NameAndCompany, the company
            ' question is shown and required even when g_GuestCompanyEnabled is False. The DOB and
            ' government ID steps follow the same pattern.
            question.DisplayQuestion = g_GuestCompanyEnabled OrElse g_GuestUniqueVisitorFilter = UniqueVisitorFilters.NameAndCompany
            question.Required = g_GuestCompanyRequired OrElse g_GuestUniqueVisitorFilter = UniqueVisitorFilters.NameAndCompany
            clonedOrTouchedQuestions.Add(question)
        End If

        'Migrate visitor location
        question = clonedProfile.Questions.FirstOrDefault(Function(x) x.CustomColumn.MappedColumn = CustomColumnMappedColumn.VisitorLocation)
        If question IsNot Nothing Then
            question.DisplayQuestion = g_GuestLocationEnabled
            question.Required = g_GuestLocationRequired
            clonedOrTouchedQuestions.Add(question)
        End If

        'Migrate DOB
        question = clonedProfile.Questions.FirstOrDefault(Function(x) x.CustomColumn.MappedColumn = CustomColumnMappedColumn.DOB)
        If question IsNot Nothing Then
            question.DisplayQuestion = g_GuestDOBEnabled OrElse g_GuestUniqueVisitorFilter = UniqueVisitorFilters.NameAndDOB
            question.Required = g_GuestDOBRequired OrElse g_GuestUniqueVisitorFilter = UniqueVisitorFilters.NameAndDOB
            clonedOrTouchedQuestions.Add(question)
        End If

        'Migrate government ID
        question = clonedProfile.Questions.FirstOrDefault(Function(x) x.CustomColumn.MappedColumn = CustomColumnMappedColumn.VisitorID)
        If question IsNot Nothing Then
            question.DisplayQuestion = g_collectGovernmentID OrElse g_GuestUniqueVisitorFilter = UniqueVisitorFilters.NameAndGovernmentID
            ' Government ID is required only when the unique visitor filter relies on it.
            ' g_collectGovernmentID alone only makes it visible.
            question.Required = g_GuestUniqueVisitorFilter = UniqueVisitorFilters.NameAndGovernmentID
            clonedOrTouchedQuestions.Add(question)
        End If

        'Migrate assign ID
        question = clonedProfile.Questions.FirstOrDefault(Function(x) x.CustomColumn.MappedColumn = CustomColumnMappedColumn.AssignedID OrElse x.CustomColumn.MappedColumn = CustomColumnMappedColumn.AlternateID)
        If question IsNot Nothing Then
            question.DisplayQuestion = g_GuestAssignIDEnabled
            clonedOrTouchedQuestions.Add(question)
        End If

        'Migrate here to see
        question = clonedProfile.Questions.FirstOrDefault(Function(x) x.CustomColumn.SettingValueType = CustomColumnSettingValueTypes.HereToSee)
        If question IsNot Nothing Then
            ' Links the here-to-see question to the profile key that
            ' ConvertOldGuestHereToSeeProfile may have stored.
            e_extProps.AddUpdateValue(Of Integer)(question.QuestionSys, ExtendedProperties.GuestHereToSee_ProfileSys, g_GuestHereToSeeProfileSys)
            question.DisplayQuestion = g_GuestHereToSeeEnabled
            clonedOrTouchedQuestions.Add(question)
        End If

        'Migrate signature
        question = clonedProfile.Questions.FirstOrDefault(Function(x) x.CustomColumn.SettingValueType = CustomColumnSettingValueTypes.Signature)
        If question IsNot Nothing Then
            e_extProps.AddUpdateValue(Of Integer)(question.QuestionSys, ExtendedProperties.PreviewSignatureCheckInOptionValue, g_GuestSignatureExistOption)
            question.DisplayQuestion = g_GuestSignatureEnabled
            question.Required = g_GuestSignatureRequired
            clonedOrTouchedQuestions.Add(question)
        End If

        'Migrate video
        question = clonedProfile.Questions.FirstOrDefault(Function(x) x.CustomColumn.SettingValueType = CustomColumnSettingValueTypes.Video)
        If question IsNot Nothing Then
            e_extProps.AddUpdateValue(Of Boolean)(question.QuestionSys, ExtendedProperties.VideoPlayerForceWatchCheckBoxValue, g_GuestVideoForceWatch)
            e_extProps.AddUpdateValue(Of Boolean)(question.QuestionSys, ExtendedProperties.VideoPlayerAllowSkipIfWatchedCheckBoxValue, g_GuestVideoAllowSkipIfWatchedXMinutes)
            e_extProps.AddUpdateValue(Of Integer)(question.QuestionSys, ExtendedProperties.VideoPlayerMinutesBeforeSkipIfWatchedTextValue, g_GuestVideoMinutesToAllowSkip)
            e_extProps.AddUpdateValue(Of Boolean)(question.QuestionSys, ExtendedProperties.VideoPlayerAllowSkipIfAlreadyWatchedCheckBoxValue, g_GuestVideoAllowSkipIfAlreadyWatched)
            e_extProps.AddUpdateValue(Of Boolean)(question.QuestionSys, ExtendedProperties.VideoPlayerAllowMediaControlsCheckBoxValue, g_GuestVideoAllowMediaControl)
            e_extProps.AddUpdateValue(Of Boolean)(question.QuestionSys, ExtendedProperties.VideoPlayerPlayAutomaticallyCheckBoxValue, g_GuestVideoPlayImmediately)
            e_extProps.AddUpdateValue(Of Boolean)(question.QuestionSys, ExtendedProperties.VideoPlayerPlayFullScreenValue, g_GuestVideoPlayFullscreen)
            e_extProps.AddUpdateValue(Of Boolean)(question.QuestionSys, ExtendedProperties.VideoPlayerAutoAdvanceCheckBoxValue, g_GuestVideoAutoProgressPageOnCompletion)
            e_extProps.AddUpdateValue(Of Boolean)(question.QuestionSys, ExtendedProperties.VideoPlayerSkipRepeatCheckBoxValue, g_GuestVideoDontShowIfWatchedRecently)
            e_extProps.AddUpdateValue(Of Integer)(question.QuestionSys, ExtendedProperties.VideoPlayerDaysUntilShowTextValue, g_GuestVideoDaysUntilShownAgain)
            question.DisplayQuestion = g_GuestVideoEnabled
            ' Video questions are always saved as not required.
            question.Required = False
            clonedOrTouchedQuestions.Add(question)
        End If

        'Migrate webpage
        question = clonedProfile.Questions.FirstOrDefault(Function(x) x.CustomColumn.SettingValueType = CustomColumnSettingValueTypes.Webpage)
        If question IsNot Nothing Then
            ' Webpage settings belong to the custom column, so they go into c_extProps keyed by
            ' CustomColumnSys. The set-value option is 1, and the default text is the question's
            ' own DefaultValue.
            c_extProps.AddUpdateValue(Of Integer)(question.CustomColumnSys, ExtendedProperties.CustomColumnSetValueTypeOption, 1)
            c_extProps.AddUpdateValue(Of String)(question.CustomColumnSys, ExtendedProperties.CustomColumnDefaultSetValueTextValue, question.DefaultValue)
            question.DisplayQuestion = g_GuestWebPageEnabled
            clonedOrTouchedQuestions.Add(question)
        End If

        ' The three saves touch separate lists and run in parallel. WaitAll blocks until all three
        ' finish. If any save returns False, its exception surfaces as an AggregateException, and
        ' the clone is neither activated nor marked migrated, although the clone itself already
        ' exists.
        Task.WaitAll(New List(Of Task) From {
            Task.Factory.StartNew(
                Sub()
                    ' An empty list skips its save entirely.
                    If e_extProps.Count > 0 Then
                        If Not DAEIOBoard.BasicData.BDQuestionExtendedProperty.Save(g_OrganizationSys, e_extProps) Then Throw New Exception("Failed to save question extended properties.")
                    End If
                End Sub),
            Task.Factory.StartNew(
                Sub()
                    If c_extProps.Count > 0 Then
                        If Not DAEIOBoard.BasicData.BDCustomColumnExtendedProperty.Save(g_OrganizationSys, c_extProps) Then Throw New Exception("Failed to save custom column extended properties.")
                    End If
                End Sub),
            Task.Factory.StartNew(
                Sub()
                    If clonedOrTouchedQuestions.Count > 0 Then
                        If Not DAEIOBoard.BasicData.BDQuestion.SaveLite(g_OrganizationSys, clonedOrTouchedQuestions) Then Throw New Exception("Failed to save question optional fields.")
                    End If
                End Sub)
        }.ToArray())

        'Activate cloned profile
        g_ActiveQuestionProfile = clonedProfile.QuestionProfileSys
        Registry.SetValue(EBRegistryKey, "QuestionProfile", g_ActiveQuestionProfile)
        ' With no argument this records version 1, which ShouldMigrateQuestionProfile treats as
        ' done.
        MarkQuestionProfileAsMigrated()
    End Sub

    ''' <summary>
    ''' Builds a clone name unique to this machine. On machine PC1, "Front - PC1 (2)" is first cut
    ''' to "Front" at the machine suffix, then becomes "Front - PC1". "Lobby (3)" loses any trailing
    ''' parenthesized suffix, giving "Lobby - PC1".
    ''' </summary>
    Private Function GenerateUniqueProfileName(ByVal profiles As List(Of BDQuestionProfile), ByVal profileName As String) As String
        'Remove .net machine from profile name
        If profileName.Contains($" - {Environment.MachineName}") Then
            profileName = profileName.Substring(0, profileName.IndexOf($" - {Environment.MachineName}")).Trim()
        End If

        'Remove known counters from profile name
        If profileName.Contains(" (") AndAlso profileName.EndsWith(")") Then
            ' Removes everything from the last " (" onward whenever the name ends with ")",
            ' whatever the parentheses contain.
            profileName = profileName.Substring(0, profileName.LastIndexOf(" (")).Trim()
        End If

        'Append and enforce unique machine
        profileName = $"{profileName} - {Environment.MachineName}"

        'Enforce unique profile
        Dim newProfileName As String = profileName
        Dim counter As Integer = 1
        ' Exact, case-sensitive comparison. If "Front - PC1" is taken, the counter tries "Front -
        ' PC1 (1)", then "(2)", and so on until a name is free.
        While profiles.Where(Function(p) p.ProfileName = newProfileName).Count() > 0
            newProfileName = $"{profileName} ({counter})"
            counter += 1
        End While

        Return newProfileName
    End Function

#End Region

    ''' <summary>
    ''' Reacts only to the app id "kiosk", in any letter case. It brings forward the open
    ''' authentication form first, then the main screen, and otherwise creates the default main
    ''' screen. Any exception is logged rather than passed back to the event source.
    ''' </summary>
    Private Sub g_AppUtilityServiceClientManager_ActivateAppReceived(sender As Object, e As EioboardAppUtilityService.ActivateAppEventArgs) Handles g_AppUtilityServiceClientManager.ActivateAppReceived
        Try
            Main.Log.WriteLine($"[AppUtilityServiceClientManager]: ActivateAppReceived AppId: {e.AppId}")
            If String.Equals(e.AppId, "kiosk", StringComparison.InvariantCultureIgnoreCase) Then
                If FPAuthenticationHandlers.ActiveForm IsNot Nothing AndAlso Not FPAuthenticationHandlers.ActiveForm.IsDisposed Then
                    ActivateForm(FPAuthenticationHandlers.ActiveForm)
                ElseIf MainScreenForm IsNot Nothing AndAlso Not MainScreenForm.IsDisposed Then
                    MainScreenForm.ActivateApplication()
                Else
                    ShowDefaultMainScreen(False, False, Nothing, False)
                End If
            End If
        Catch ex As Exception
            Main.Log.WriteLine(ex)
        End Try
    End Sub

End Module
