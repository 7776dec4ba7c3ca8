Imports DAEIOBoard
Imports HelperLibrary.DataSetEx
Imports Newtonsoft.Json

Partial Module Main

    Public Sub LoadAvailableLocations(Optional dsLocations As DataSet = Nothing)
        Try
            ' Clearing first means a reload replaces the list rather than adding to it. If every
            ' source fails, the collection stays empty.
            If colAvailableLocations.Count > 0 Then
                colAvailableLocations.Clear()
            End If

            ' The data source is chosen in this order: a dataset passed in by the caller (copied
            ' to the cache when caching is on), otherwise the server when the connection is up,
            ' otherwise the offline cache. An empty server result also falls back to the cache.
            If dsLocations Is Nothing OrElse dsLocations.Tables.Count = 0 Then
                If Not g_ConnectionInteruption Then
                    g_strSQL = "EXECUTE eb_GetOrganizationLocations " & g_OrganizationSys
                    dsLocations = o.DataAccess.LoadSQLFromWeb_Async(g_strSQL)
                    If dsLocations IsNot Nothing AndAlso dsLocations.Tables.Count > 0 Then
                        ' Only a result with at least one table overwrites the cached copy, so an
                        ' empty reply never replaces good cached data.
                        If g_EnableOfflineCaching Then SaveToCache(DSName.OrganizationLocations, dsLocations)
                    Else
                        If g_EnableOfflineCaching Then
                            dsLocations = LoadFromCache(DSName.OrganizationLocations)
                            ' When the server returns nothing, the cache-check timer is rearmed.
                            ' The period of -1 makes it fire once after g_CheckConnectionInterval
                            ' instead of repeating.
                            If MainScreenForm IsNot Nothing AndAlso MainScreenForm.tmrOfflineCacheCheck IsNot Nothing Then MainScreenForm.tmrOfflineCacheCheck.Change(g_CheckConnectionInterval, -1)
                        End If
                    End If
                Else
                    ' Already marked as interrupted, so the server is not tried at all. The cached
                    ' copy is used, or nothing if caching is off.
                    If g_EnableOfflineCaching Then
                        dsLocations = LoadFromCache(DSName.OrganizationLocations)
                    End If
                End If
            Else
                If g_EnableOfflineCaching Then
                    SaveToCache(DSName.OrganizationLocations, dsLocations)
                End If
            End If

            If dsLocations IsNot Nothing AndAlso dsLocations.Tables.Count > 0 AndAlso dsLocations.Tables(0).Rows.Count >= 1 Then
                Dim i As Long
                Dim location As Location
                For i = 0 To dsLocations.Tables(0).Rows.Count - 1
                    location = New Location()
                    location.LocationSys = o.DataAccess.DBOLong(dsLocations.Tables(0).Rows(i)("OrganizationLocationSys"))
                    location.LocationName = o.DataAccess.DBOStr(dsLocations.Tables(0).Rows(i)("LocationName"))
                    ' The collection is keyed by LocationSys. When two rows share an id, the first
                    ' row wins and later ones are skipped rather than raising a duplicate-key
                    ' error.
                    If Not colAvailableLocations.Contains(location.LocationSys) Then
                        colAvailableLocations.Add(location, location.LocationSys)
                    End If

                    location = Nothing
                Next
            End If
        Catch ex As Exception
            ' Errors are logged and swallowed, so callers cannot tell a failed load from an empty
            ' one.
            Log.WriteLine(ex)
        End Try
    End Sub

    Public Sub LoadAvailableStatuses(Optional dsStatuses As DataSet = Nothing)
        Try
            If colAvailableStatuses.Count > 0 Then
                colAvailableStatuses.Clear()
            End If

            ' Unlike locations and accounts, statuses have no offline-cache fallback. A missing
            ' dataset always triggers a synchronous server query.
            If dsStatuses Is Nothing OrElse dsStatuses.Tables.Count = 0 Then
                g_strSQL = "EXEC eb_GetAvailableStatuses @OrganizationSys = " & g_OrganizationSys
                dsStatuses = o.DataAccess.LoadSQLFromWeb(g_strSQL)
            End If

            Dim i As Long
            Dim statuses As List(Of DAEIOBoard.BasicData.BDStatus) = dsStatuses.ToList(Of DAEIOBoard.BasicData.BDStatus)()
            If statuses.Count > 0 AndAlso statuses.Count >= 1 Then
                For i = 0 To statuses.Count - 1
                    ' Keyed by StatusSys, and the first occurrence of a duplicate id is kept.
                    If Not colAvailableStatuses.Contains(statuses(i).StatusSys) Then
                        colAvailableStatuses.Add(statuses(i), statuses(i).StatusSys)
                    End If
                Next
            End If
        Catch ex As Exception
            Log.WriteLine(ex)
        End Try


    End Sub

  Public Sub LoadLocales(Optional dsLocales As DataSet = Nothing)
    Try

      ' The flag stays False for the whole rebuild. If loading throws, it is left False and
      ' ResetLocalization is not called, so other code can tell the locale list is incomplete.
      g_localesLoaded = False
      If colAvailableLocales.Count > 0 Then
        colAvailableLocales.Clear()
      End If

      If dsLocales Is Nothing OrElse dsLocales.Tables.Count = 0 Then
        dsLocales = daBoard.GetLocales()
      End If

      Dim locales = dsLocales.ToList(Of BasicData.BDLocale)()
      If locales.Count > 0 Then
        For l As Long = 0 To locales.Count - 1
          ' Keyed by LocaleSys, and the first occurrence of a duplicate id is kept.
          If colAvailableLocales.Contains(locales(l).LocaleSys) = False Then
            colAvailableLocales.Add(locales(l), locales(l).LocaleSys)
          End If
        Next
      End If
      g_localesLoaded = True
      ' Runs only after the locale list is complete, so localization is rebuilt from the fresh
      ' data.
      ResetLocalization()
    Catch ex As Exception
      Log.WriteLine(ex)
    End Try

  End Sub

  Public Sub LoadAvailableResources(Optional dsResources As DataSet = Nothing)
    Try
      If colAvailableResources.Count > 0 Then
        colAvailableResources.Clear()
      End If
      ' A server load happens only when no usable dataset was passed and the connection is up.
      ' When interrupted, dsResources is left as passed in.
      If dsResources Is Nothing OrElse dsResources.Tables.Count = 0 Then
        If Not g_ConnectionInteruption Then
          dsResources = daBoard.GetResourceList_Async(g_OrganizationSys, 0, 15000)
        ElseIf g_EnableOfflineCaching Then
        End If
      End If

      Dim resources = dsResources.ToList(Of BasicData.BDResource)()
      ' The collection is replaced by a new list rather than refilled. It keeps only resources
      ' with a positive ResourceSys, ordered by ResourceName. For example, rows with ids 0, 7 and
      ' 3 named "Zeta" and "Alpha" become [3 Alpha, 7 Zeta].
      colAvailableResources = resources.Where(Function(x) x.ResourceSys > 0).OrderBy(Function(x) x.ResourceName).ToList
    Catch ex As Exception
      Log.WriteLine(ex)
    End Try
  End Sub

  Public Sub LoadAvailableAccounts()
    Try
      Dim ds As DataSet = Nothing
      ' Same source order as LoadAvailableLocations: server first, cache on an empty reply or when
      ' offline, with a successful reply written back to the cache.
      colAvailableAccounts.Clear()
      If Not g_ConnectionInteruption Then
        Dim sSQL As String = "EXECUTE eb_GetAccounts " & CurrentUser.CurrentUser.OrganizationSys
        ds = CurrentUser.DataAccess.LoadSQLFromWeb_Async(sSQL)
        If ds IsNot Nothing AndAlso ds.Tables.Count > 0 Then
          If g_EnableOfflineCaching Then
            SaveToCache(DSName.Accounts, ds)
          End If
        Else
          If g_EnableOfflineCaching Then
            ds = LoadFromCache(DSName.Accounts)
            If MainScreenForm IsNot Nothing AndAlso MainScreenForm.tmrOfflineCacheCheck IsNot Nothing Then
              ' Rearms the one-shot connection check, exactly as in the locations loader.
              MainScreenForm.tmrOfflineCacheCheck.Change(g_CheckConnectionInterval, -1L)
            End If
          End If
        End If
      Else
        If g_EnableOfflineCaching Then
          ds = LoadFromCache(DSName.Accounts)
        End If
      End If
      If ds IsNot Nothing AndAlso ds.Tables.Count > 0 Then
        ' An empty first table leaves the just-cleared collection empty and returns without error.
        If ds.Tables(0).Rows.Count < 1 Then
          Exit Sub
        End If
        Dim r As Long
        For r = 0 To ds.Tables(0).Rows.Count - 1
          Dim account As New Account
          account.AccountSys = CurrentUser.DataAccess.DBOLong(ds.Tables(0).Rows(r)("AccountSys"))
          account.AccountName = CurrentUser.DataAccess.DBOStr(ds.Tables(0).Rows(r)("AccountName"))
          ' Keyed by AccountSys. The first row for an id wins and duplicates are skipped.
          If colAvailableAccounts.Contains(account.AccountSys) = False Then
            colAvailableAccounts.Add(account, account.AccountSys)
          End If
          account = Nothing
        Next
      End If
    Catch ex As Exception
      Log.WriteLine(ex)
    End Try
  End Sub

  ''' <summary>
  ''' Each global form reference is closed and then set to Nothing, so code that tests the reference
  ''' later sees the form as gone and must create a new one. A failure in any Close jumps to the
  ''' single handler, and any forms further down the list are left open.
  ''' </summary>
  Public Sub CloseAllForms()
    Try

      If AdminForm IsNot Nothing Then
        AdminForm.Close()
        AdminForm = Nothing
      End If

      If EmployeeLoginForm IsNot Nothing Then
        EmployeeLoginForm.Close()
        EmployeeLoginForm = Nothing
      End If

      If AddEditView IsNot Nothing Then
        AddEditView.Close()
        AddEditView = Nothing
      End If

      If AssignIDForm IsNot Nothing Then
        AssignIDForm.Close()
        AssignIDForm = Nothing
      End If

      If CustomStatusSettingForm IsNot Nothing Then
        CustomStatusSettingForm.Close()
        CustomStatusSettingForm = Nothing
      End If

      If DefineReturningButtonForm IsNot Nothing Then
        DefineReturningButtonForm.Close()
        DefineReturningButtonForm = Nothing
      End If

      If DefineStatusButtonForm IsNot Nothing Then
        DefineStatusButtonForm.Close()
        DefineStatusButtonForm = Nothing
      End If

      If GuestCompanyForm IsNot Nothing Then
        GuestCompanyForm.Close()
        GuestCompanyForm = Nothing
      End If

      If GuestConfirmationForm IsNot Nothing Then
        GuestConfirmationForm.Close()
        GuestConfirmationForm = Nothing
      End If

      If GuestLoginForm IsNot Nothing Then
        GuestLoginForm.Close()
        GuestLoginForm = Nothing
      End If

      If GuestSignInForm IsNot Nothing Then
        GuestSignInForm.Close()
        GuestSignInForm = Nothing
      End If

      If GuestSignOutForm IsNot Nothing Then
        GuestSignOutForm.Close()
        GuestSignOutForm = Nothing
      End If

      If GuestToSeeForm IsNot Nothing Then
        GuestToSeeForm.Close()
        GuestToSeeForm = Nothing
      End If

      If KeyboardForm IsNot Nothing Then
        KeyboardForm.Close()
        KeyboardForm = Nothing
      End If

      If DateTimePickerForm IsNot Nothing Then
        DateTimePickerForm.Close()
        DateTimePickerForm = Nothing
      End If

      If FaceSignInForm IsNot Nothing Then
        FaceSignInForm.Close()
        FaceSignInForm = Nothing
      End If

      If LoggedInForm IsNot Nothing Then
        LoggedInForm.Close()
        LoggedInForm = Nothing
      End If

      If NoteForm IsNot Nothing Then
        NoteForm.Close()
        NoteForm = Nothing
      End If

      If ReadNotesForm IsNot Nothing Then
        ReadNotesForm.Close()
        ReadNotesForm = Nothing
      End If

      ' Both timers are stopped before Close so their ticks cannot run against a form that is
      ' closing. A failure here is logged locally so the form is still closed.
      If StatusBoardForm IsNot Nothing Then
        Try
          StatusBoardForm.tmrRefreshData.Enabled = False
          StatusBoardForm.tmrMarqueeScrolling.Enabled = False
        Catch ex As Exception
          Log.WriteLine(ex)
        End Try
        StatusBoardForm.Close()
        StatusBoardForm = Nothing
      End If

      If StatusDetailForm IsNot Nothing Then
        StatusDetailForm.Close()
        StatusDetailForm = Nothing
      End If

      If StatusSelectionForm IsNot Nothing Then
        StatusSelectionForm.Close()
        StatusSelectionForm = Nothing
      End If

      If ReviewTimeRecordsForm IsNot Nothing Then
        ReviewTimeRecordsForm.Close()
        ReviewTimeRecordsForm = Nothing
      End If

      If StatusHistoryReviewForm IsNot Nothing Then
        StatusHistoryReviewForm.Close()
        StatusHistoryReviewForm = Nothing
      End If

    Catch ex As Exception
      Log.WriteLine(ex)
    End Try

  End Sub

  ''' <summary>
  ''' Runs outside any Try, so a failure here propagates to the caller. The unlock form is closed,
  ''' disposed and released only if it is not already disposed. The lock screen is handled through
  ''' its shared instance and only while that instance is visible.
  ''' </summary>
  Public Sub CloseLockAndUnlockScreen()

    If EmployeeLoginUnlockForm IsNot Nothing Then
      If Not EmployeeLoginUnlockForm.IsDisposed Then
        EmployeeLoginUnlockForm.Close()
        EmployeeLoginUnlockForm.Dispose()
        EmployeeLoginUnlockForm = Nothing
      End If
    End If

    If frmLocked.IsCurrentInstanceVisible Then
      frmLocked.CurrentInstance.Close()
      frmLocked.CurrentInstance.Dispose()
    End If

  End Sub

  ''' <summary>
  ''' Mirrors CloseAllForms but keeps the form that confirms the new login. A guest signing in
  ''' without user login keeps GuestConfirmationForm; every other user keeps LoggedInForm. It
  ''' finishes by dismissing the lock and unlock screens.
  ''' </summary>
  Public Sub CloseAllFormsAfterLoggingIn(Optional closeLoginForm As Boolean = True)
    Try

      If AdminForm IsNot Nothing Then
        AdminForm.Close()
        AdminForm = Nothing
      End If

      If AddEditView IsNot Nothing Then
        AddEditView.Close()
        AddEditView = Nothing
      End If

      If AssignIDForm IsNot Nothing Then
        AssignIDForm.Close()
        AssignIDForm = Nothing
      End If

      If CustomStatusSettingForm IsNot Nothing Then
        CustomStatusSettingForm.Close()
        CustomStatusSettingForm = Nothing
      End If

      If DefineReturningButtonForm IsNot Nothing Then
        DefineReturningButtonForm.Close()
        DefineReturningButtonForm = Nothing
      End If

      If DefineStatusButtonForm IsNot Nothing Then
        DefineStatusButtonForm.Close()
        DefineStatusButtonForm = Nothing
      End If

      If GuestCompanyForm IsNot Nothing Then
        GuestCompanyForm.Close()
        GuestCompanyForm = Nothing
      End If
      ' Exactly one of the two confirmation forms is closed here, which decides which one survives
      ' for the EmployeeLoginForm check below.
      If g_GuestUseUserLogin = False AndAlso CurrentUser.CurrentUser.Guest = True Then
        If LoggedInForm IsNot Nothing Then
          LoggedInForm.Close()
          LoggedInForm = Nothing
        End If
      Else
        If GuestConfirmationForm IsNot Nothing Then
          GuestConfirmationForm.Close()
          GuestConfirmationForm = Nothing
        End If
      End If

      If closeLoginForm = True Then
        ' EmployeeLoginForm is closed only when a confirmation form is still open to take its
        ' place. This check must come after the branch above has closed the other confirmation
        ' form. Passing False keeps the login form in every case.
        If (LoggedInForm IsNot Nothing OrElse GuestConfirmationForm IsNot Nothing) Then
          If EmployeeLoginForm IsNot Nothing Then
            EmployeeLoginForm.Close()
            EmployeeLoginForm = Nothing
          End If
        End If
      End If

      If GuestLoginForm IsNot Nothing Then
        GuestLoginForm.Close()
        GuestLoginForm = Nothing
      End If

      If GuestSignInForm IsNot Nothing Then
        GuestSignInForm.Close()
        GuestSignInForm = Nothing
      End If

      If GuestSignOutForm IsNot Nothing Then
        GuestSignOutForm.Close()
        GuestSignOutForm = Nothing
      End If

      If GuestToSeeForm IsNot Nothing Then
        GuestToSeeForm.Close()
        GuestToSeeForm = Nothing
      End If

      If KeyboardForm IsNot Nothing Then
        KeyboardForm.Close()
        KeyboardForm = Nothing
      End If

      If DateTimePickerForm IsNot Nothing Then
        DateTimePickerForm.Close()
        DateTimePickerForm = Nothing
      End If

      If FaceSignInForm IsNot Nothing Then
        FaceSignInForm.Close()
        FaceSignInForm = Nothing
      End If

      If NoteForm IsNot Nothing Then
        NoteForm.Close()
        NoteForm = Nothing
      End If

      If ReadNotesForm IsNot Nothing Then
        ReadNotesForm.Close()
        ReadNotesForm = Nothing
      End If

      If StatusDetailForm IsNot Nothing Then
        StatusDetailForm.Close()
        StatusDetailForm = Nothing
      End If

      ' Same timer shutdown as in CloseAllForms, so no refresh or scroll tick fires during Close.
      If StatusBoardForm IsNot Nothing Then
        Try
          StatusBoardForm.tmrRefreshData.Enabled = False
          StatusBoardForm.tmrMarqueeScrolling.Enabled = False
        Catch ex As Exception
          Log.WriteLine(ex)
        End Try
        StatusBoardForm.Close()
        StatusBoardForm = Nothing
      End If

      If StatusSelectionForm IsNot Nothing Then
        StatusSelectionForm.Close()
        StatusSelectionForm = Nothing
      End If

      If ReviewTimeRecordsForm IsNot Nothing Then
        ReviewTimeRecordsForm.Close()
        ReviewTimeRecordsForm = Nothing
      End If

      If StatusHistoryReviewForm IsNot Nothing Then
        StatusHistoryReviewForm.Close()
        StatusHistoryReviewForm = Nothing
      End If

      ' Called last so the lock and unlock screens are dismissed after every other form. Any
      ' exception it raises is caught by the handler below.
      CloseLockAndUnlockScreen()

    Catch ex As Exception
      Log.WriteLine(ex)
    End Try


  End Sub

  ''' <summary>
  ''' Drops the selected event and resource and clears both in-process flags, so no half-finished
  ''' reservation or edit carries over.
  ''' </summary>
  Public Sub ClearResource()
    CurrentUser.CurrentResource.SelectedEvent = Nothing
    CurrentUser.CurrentResource.SelectedResource = Nothing
    CurrentUser.CurrentResource.ResourceEventEditInProcess = False
    CurrentUser.CurrentResource.ResourceReservationInProcess = False

  End Sub

  ''' <summary>
  ''' Returns the shared current-user state to its logged-out defaults. Ids such as ContactSys,
  ''' lngSessionSys, UserTypeSys, UserSys and BiometricSys use -1, while most other keys use 0 or an
  ''' empty string.
  ''' </summary>
  Public Sub LogOff(Optional resetLocale As Boolean = True)

    ' The server session is closed only when one was opened (positive id) and the connection is
    ' up. Offline, the local state is still reset but the server-side session stays open.
    If CurrentUser.CurrentUser.lngSessionSys > 0 AndAlso Not g_ConnectionInteruption Then
      CurrentUser.DataAccess.SetLogoffSession()
    End If

    colAvailableAccounts.Clear()
    colAvailableLocations.Clear()
    CurrentUser.CurrentUser.IDCardParsedData = Nothing
    CurrentUser.CurrentUser.GemaltoDataSent = Nothing
    CurrentUser.CurrentUser.ContactSys = -1
    CurrentUser.CurrentUser.FirstName = ""
    CurrentUser.CurrentUser.Guest = False
    CurrentUser.CurrentUser.GuestCompany = ""
    CurrentUser.CurrentUser.GuestCompanySys = 0
    CurrentUser.CurrentUser.StatusLocation = ""
    CurrentUser.CurrentUser.StatusLocationSys = 0
    CurrentUser.CurrentUser.GuestName = ""
    CurrentUser.CurrentUser.GuestSignedIn = False
    CurrentUser.CurrentUser.GuestToSeeContactSys = 0
    CurrentUser.CurrentUser.GuestToSeeName = ""
    CurrentUser.CurrentUser.GuestToSeeGroupSys = 0
    CurrentUser.CurrentUser.GuestToSeeGroupName = ""
    CurrentUser.CurrentUser.LastName = ""
    CurrentUser.CurrentUser.LoggedIn = False
    CurrentUser.CurrentUser.OrganizationName = ""
    CurrentUser.CurrentUser.lngSessionSys = -1
    CurrentUser.CurrentUser.GuestLogSys = 0
    CurrentUser.CurrentUser.GuestDOB = Nothing
    CurrentUser.CurrentUser.IsPreRegistration = False
    CurrentUser.CurrentUser.PreRegistrationStartDate = Nothing
    CurrentUser.CurrentUser.PreRegistrationEndDate = Nothing
    CurrentUser.CurrentUser.StatusSys = 0
    CurrentUser.CurrentUser.PreviousStatusSys = 0
    CurrentUser.CurrentUser.GroupSysList = Nothing
    CurrentUser.CurrentUser.UserTypeSys = -1
    CurrentUser.CurrentUser.StatusReturningDate = Nothing
    CurrentUser.CurrentUser.StatusReturningTime = ""
    CurrentUser.CurrentUser.StatusComment = ""
    CurrentUser.CurrentUser.StatusintNotificationsDisabled = 0
    CurrentUser.CurrentUser.StatuslngLocationSys = 0
    CurrentUser.CurrentUser.StatuslngAccountSys = 0
    CurrentUser.CurrentUser.GuestFiles.Clear()
    CurrentUser.CurrentUser.GuestPreviousFiles.Clear()
    CurrentUser.CurrentUser.GuestImages.Clear()
    CurrentUser.CurrentUser.GuestPreviousImages.Clear()

    ' Files is cleared and then released. The contact tables further down are cleared and disposed
    ' but their references are kept.
    If CurrentUser.CurrentUser.Files IsNot Nothing Then
      CurrentUser.CurrentUser.Files.Clear()
      CurrentUser.CurrentUser.Files = Nothing
    End If

    CurrentUser.CurrentUser.UserID = ""
    CurrentUser.CurrentUser.UserPIN = ""
    CurrentUser.CurrentUser.UserSys = -1
    If CurrentUser.CurrentUser.ContactNotesUnread IsNot Nothing Then
      CurrentUser.CurrentUser.ContactNotesUnread.Clear()
      CurrentUser.CurrentUser.ContactNotesUnread.Dispose()
    End If
    If CurrentUser.CurrentUser.ContactStatus IsNot Nothing Then
      CurrentUser.CurrentUser.ContactStatus.Clear()
      CurrentUser.CurrentUser.ContactStatus.Dispose()
    End If
    If CurrentUser.CurrentUser.EmployeeDetail IsNot Nothing Then
      CurrentUser.CurrentUser.EmployeeDetail.Clear()
      CurrentUser.CurrentUser.EmployeeDetail.Dispose()
    End If
    CurrentUser.CurrentUser.UnreadNotesChecked = False
    ' Only the rows are removed, so the table and its columns stay ready for the next guest.
    If g_GuestQuestionAnswers IsNot Nothing AndAlso g_GuestQuestionAnswers.Rows.Count > 0 Then
      g_GuestQuestionAnswers.Rows.Clear()
    End If
    g_GuestHereToSeeList = Nothing
    CurrentUser.CurrentUser.StatusName = ""
    CurrentUser.CurrentUser.LastComment = ""
    CurrentUser.CurrentUser.DateUpdated = Nothing
    CurrentUser.CurrentUser.AnsweredTemperature = False
    CurrentUser.CurrentUser.ScannedTemperatureInfo = Nothing
    CurrentUser.CurrentUser.PreviousStatusSys = 0
    CurrentUser.CurrentUser.UserIdChanged = False
    g_DoorControlSentByPortName = String.Empty
    g_CardSwiped = False
    CurrentUser.CurrentUser.GuestGovernmentID = Nothing

    CurrentUser.CurrentUser.BiometricID = STRANGERID
    CurrentUser.CurrentUser.BiometricSys = -1


    ' Clearing both flags on an initialized label printer means the next print has to initialize
    ' and format it again.
    If g_PrintingLabel IsNot Nothing AndAlso g_PrintingLabel.IsInitialized Then
      g_PrintingLabel.IsFormatted = False
      g_PrintingLabel.IsInitialized = False
    End If
    ' Pass False to keep the current language, for example when logging off and straight back in
    ' within the same session.
    If resetLocale = True Then
      ResetLocalization()
    End If

  End Sub

  ''' <summary>
  ''' Pulls a user id out of raw magnetic card text and always ends it with a carriage return. Null
  ''' or empty input is returned unchanged, without the carriage return.
  ''' </summary>
  Function GetMagUserID(ByVal strDataString As String) As String

    Dim lUserId As String
    Dim strBuffer() As String
    Dim strDataArray() As String
    Dim Ch() As Char = {"%"c, "^"c, "/"c, "?"c, ";"c, "="c}
    If String.IsNullOrEmpty(strDataString) Then
      Return strDataString
    End If
    Dim terminatorKey = vbCr
    lUserId = String.Empty
    ' Card text is split into lines on CR and LF with blank lines dropped. Exactly two lines means
    ' the second line holds the id; any other non-zero count uses the first line.
    strBuffer = strDataString.Split(New Char() {ControlChars.Cr, ControlChars.Lf}, StringSplitOptions.RemoveEmptyEntries)
    If strBuffer.Length = 2 Then
      ' For two lines, the id is the first piece of the second line when it is split on % ^ / ? ;
      ' =. For example, ";12345=6789?" gives "12345" with no letter stripping.
      strDataArray = strBuffer(1).Split(Ch, StringSplitOptions.RemoveEmptyEntries)
      If strDataArray.Length > 0 Then
        lUserId = strDataArray(0)
      End If
    ElseIf strBuffer.Length > 0 Then
      strDataArray = strBuffer(0).Split(Ch, StringSplitOptions.RemoveEmptyEntries)
      If strDataArray.Length > 0 Then
        lUserId = strDataArray(0)
      End If
      ' For the first-line case, leading letters are stripped one at a time. For example,
      ' "%B12345^NAME^..." splits to "B12345" and becomes "12345". An id made only of letters ends
      ' up empty.
      While Not String.IsNullOrEmpty(lUserId) AndAlso Char.IsLetter(lUserId(0))
        If lUserId.Length > 1 Then
          lUserId = lUserId.Substring(1)
        Else
          lUserId = String.Empty
        End If
      End While
    End If
    ' Adds the terminator unless it is already there, so input made only of CR and LF returns just
    ' vbCr.
    If Not lUserId.EndsWith(terminatorKey) Then
      lUserId &= terminatorKey
    End If
    Return lUserId
  End Function

  ''' <summary>
  ''' Decodes the activation code and compares the part before its first "|" with the registration
  ''' code, ignoring case.
  ''' </summary>
  Function CheckActivation(ByVal strRegistationCode As String, ByVal strActivationCode As String) As Boolean

    CheckActivation = True
    Dim strDecodedActivationCode As String = DecodeActivationCode(strActivationCode)
    Try

      ' If the decoded text has no "|", InStr returns 0 and Mid$ gets a length of -1 and throws. A
      ' failed decode returns "" with the same result. Both cases end in the Catch and return
      ' False.
      If Mid$(strDecodedActivationCode, 1, InStr(strDecodedActivationCode, "|") - 1).ToLower = strRegistationCode.ToLower Then
        CheckActivation = True
      Else
        CheckActivation = False
      End If

    Catch ex As Exception
      CheckActivation = False
      Log.WriteLine(ex)
    End Try


  End Function

  ''' <summary>
  ''' Each character of the registration code is XORed with a character of strKey, cycling through
  ''' the key. Each result is written as at least two decimal digits, so a value of 5 becomes "05"
  ''' and 65 stays "65".
  ''' </summary>
  Function CreateActivationCode(ByVal strRegistrationCode As String) As String


    CreateActivationCode = ""

    Try

      Dim strEncrptionActivationCode As String = ""
      Dim i As Integer, keyposition As Integer
      Dim strKey As String

      strKey = "ACTIVATION_KEY_PLACEHOLDER"

      For i = 1 To Len(strRegistrationCode)

        ' With a key of length n, character i uses key position i Mod n, and 0 is mapped to n. So
        ' i = n uses the last key character and i = n + 1 wraps back to the first.
        keyposition = i Mod Len(strKey)
        If keyposition = 0 Then keyposition = Len(strKey)
        strEncrptionActivationCode = strEncrptionActivationCode & (Format((Asc(Mid$(strKey, keyposition, 1)) Xor Asc(Mid$(strRegistrationCode, i, 1))), "0#").ToString)
      Next i
      CreateActivationCode = strEncrptionActivationCode

    Catch ex As Exception
      CreateActivationCode = ""
      Log.WriteLine(ex)

    End Try

  End Function

  ''' <summary>
  ''' Reverses CreateActivationCode by reading the code two digits at a time and XORing each number
  ''' with the matching key character. Any parse failure is logged and returns "".
  ''' </summary>
  Function DecodeActivationCode(ByVal strRegistrationCode As String) As String


    DecodeActivationCode = ""

    Try

      Dim strEncrptionActivationCode As String
      Dim i As Integer, keyposition As Integer
      Dim strKey As String
      strKey = "ACTIVATION_KEY_PLACEHOLDER"
      strEncrptionActivationCode = ""

      For i = 1 To Len(strRegistrationCode) Step 2
        ' i walks 1, 3, 5 and so on. Rounding i / 2 away from zero gives 0.5 to 1, 1.5 to 2 and
        ' 2.5 to 3, so pair k uses the same key position k that CreateActivationCode used for
        ' character k.
        keyposition = Math.Round(i / 2, MidpointRounding.AwayFromZero) Mod Len(strKey)
        If keyposition = 0 Then keyposition = Len(strKey)

        ' Int parses the two-digit chunk. A non-numeric chunk throws and is handled by the Catch.
        strEncrptionActivationCode = strEncrptionActivationCode & Chr((Asc(Mid$(strKey, keyposition, 1)) Xor CLng(Format(Int(Mid$(strRegistrationCode, i, 2)), "0#"))))
      Next i
      DecodeActivationCode = strEncrptionActivationCode

    Catch ex As Exception
      DecodeActivationCode = ""
      Log.WriteLine(ex)
    End Try

  End Function

  ''' <summary>
  ''' Returns True as soon as registration validation succeeds, without showing any dialog. When
  ''' validation fails and showDialogs is False, it returns False.
  ''' </summary>
  Public Function CheckRegisteredVersion(showDialogs As Boolean, Optional skipValidation As Boolean = False) As Boolean
    If skipValidation = False Then
      Try
        EBInstaller.SoftwareActivation.ValidateRegistration(iSess, currVer, False)
        Return True
      Catch ex As Exception
        Log.WriteLine(ex, False)
        If showDialogs = False Then
          Return False
        End If
      End Try
    End If
    ' Reached on a failed validation or when validation is skipped. The trial form is styled
    ' through globalClass, which is created here if needed, and is told the session and version.
    If showDialogs Then
      Try
        Dim frmTrial As New EBInstaller.FormTrial
        If globalClass Is Nothing Then
          globalClass = New Globals
        End If
        globalClass.ResizeFormControls(frmTrial, 16)
        globalClass.SetFormStyle(frmTrial)
        frmTrial.lblTitle.Text = EBInstaller.SoftwareActivation.ApplicationName(iSess.EBInterface) + " Activation!"
        frmTrial.Text = frmTrial.lblTitle.Text
        frmTrial.InstSess = iSess
        frmTrial.AppVersion = currVer


        Try
          ' If the trial-day lookup throws, TrialDaysLeft and FormModeResult may stay unset. The
          ' dialog is still shown.
          frmTrial.TrialDaysLeft = iSess.GetTrialDaysLeft
          frmTrial.FormModeResult = EBInstaller.FormActivation.FormMode.Editing
        Catch ex As Exception
          Log.WriteLine(ex)
        End Try
        If frmTrial.ShowDialog() <> Windows.Forms.DialogResult.OK Then
          ' Closing the dialog without OK exits the application in two cases: when no mode is set,
          ' or when the form is still in editing mode with no trial days left. Closing it any
          ' other way lets the method fall through and return True.
          If Not frmTrial.FormModeResult.HasValue OrElse _
            (frmTrial.FormModeResult.Value = EBInstaller.FormActivation.FormMode.Editing AndAlso
            (Not frmTrial.TrialDaysLeft.HasValue OrElse frmTrial.TrialDaysLeft.Value <= 0)) Then
            ApplicationExit()
            Return False
          End If
        End If
      Catch ex As Exception
        Log.WriteLine(ex)
        Return False
      End Try
    End If
    ' Skipping validation without dialogs can never prove registration, so that combination always
    ' returns False.
    If skipValidation AndAlso Not showDialogs Then
      Return False
    End If
    Return True
  End Function

  ''' <summary>
  ''' Check global License key
  ''' </summary>
  ''' <remarks></remarks>
  Public Sub CheckLicenseKey()
    Dim i As Integer
    Dim k As String

    ' Runs only once per process lifetime of g_adminUser, and only with stored credentials. The
    ' first row of the login check supplies the license key and organization ids.
    If g_adminUser Is Nothing AndAlso Not String.IsNullOrWhiteSpace(g_UserName) AndAlso Not String.IsNullOrWhiteSpace(g_Password) Then
      g_adminUser = daBoard.LoginCheck(g_UserName, g_Password, 0).ToList(Of BasicData.BDLoginCheck).FirstOrDefault

      ' An expired or invalid key throws ExpiredException out of this method, so GetDbVersion only
      ' runs after the key passes.
      ValidateKeyEx(g_adminUser.LicenseKey, g_adminUser.OrganizationSys, g_adminUser.PrimaryOrganizationSys)
      GetDbVersion()
    End If
  End Sub

  Public Sub GetDbVersion()
    Dim sSQL = "SELECT * FROM Versions WHERE VersionSys = 100003"

    ' Caches the first Versions row with VersionSys 100003, or Nothing if no such row exists.
    g_serverDbVersion = CurrentUser.DataAccess.LoadSQLFromWeb(sSQL).ToList(Of BasicData.BDVersions).FirstOrDefault

  End Sub

  ''' <summary>
  ''' Reads LicenseKey, OrganizationSys and PrimaryOrganizationSys by column name from the first row
  ''' of the first table. It returns Nothing when there is no table or no LicenseKey column.
  ''' </summary>
  Public Function ValidateKeyEx(loginCheckData As DataSet) As EBApplicationSecurity
    If loginCheckData IsNot Nothing AndAlso loginCheckData.Tables.Count > 0 Then
      Dim licenseIndex As Int32 = loginCheckData.Tables(0).Columns.IndexOf("LicenseKey")
      Dim orgSys As Int32 = loginCheckData.Tables(0).Columns.IndexOf("OrganizationSys")
      Dim primaryOrgSysIdx As Int32 = loginCheckData.Tables(0).Columns.IndexOf("PrimaryOrganizationSys")

      If licenseIndex >= 0 Then
        Dim licenseKey As Object = loginCheckData.Tables(0).Rows(0)(licenseIndex)
        Dim orgSysVal As Object = loginCheckData.Tables(0).Rows(0)(orgSys)
        ' Defaults to -1 when the result has no PrimaryOrganizationSys column.
        Dim primaryOrgSysVal As Object = -1
        If primaryOrgSysIdx >= 0 Then primaryOrgSysVal = loginCheckData.Tables(0).Rows(0)(primaryOrgSysIdx)

        ' A missing, DBNull or empty key throws ExpiredException before the key is checked at all.
        If licenseKey Is Nothing OrElse TypeOf licenseKey Is DBNull OrElse licenseKey = "" Then
          Throw New ExpiredException(String.Format("Your current version is expired{0}." & vbCrLf & "Go to this link to upgrade your version https://vendor.example/Releases", ", Invalid LicenseKey"))
        End If

        ' The Object values for the organization ids are converted to Int64 when passed to the
        ' private overload.
        Return Main.ValidateKeyEx(Convert.ToString(licenseKey), orgSysVal, primaryOrgSysVal)

      End If
    End If

    Return Nothing
  End Function

  ''' <summary>
  ''' Validates the key against the organization and enforces the expiration date it carries. It
  ''' returns the security object from EBEncryption when the key has not expired.
  ''' </summary>
  Private Function ValidateKeyEx(licenseKey As String, orgSys As Int64, primaryOrgSys As Int64) As EBApplicationSecurity
    Dim eBEncryption = New EBEncryption
    Dim appSec As EBApplicationSecurity = New EBApplicationSecurity
    Dim acctExp As DateTime
    Dim formatInfo = New System.Globalization.DateTimeFormatInfo
    formatInfo.LongDatePattern = "MM/dd/yyyy HH:mm"
    formatInfo.ShortDatePattern = "MM/dd/yyyy"
    appSec = eBEncryption.ValidateKeyEx(licenseKey, orgSys)
    ' The text "NULL" marks a key with no expiry, so the date check is skipped.
    If appSec.ExpirationDate <> "NULL" Then
      Try
        ' Dates are parsed as MM/dd/yyyy, passed through HelperFunctions.DateOffset, and then cut
        ' to the date only. A value that cannot be parsed becomes an ExpiredException that keeps
        ' the parse error as its inner exception.
        acctExp = HelperFunctions.DateOffset(Convert.ToDateTime(appSec.ExpirationDate, formatInfo), False).Date
      Catch ex As Exception
        Throw New ExpiredException(String.Format("Your current version is expired{0}." & vbCrLf & "Go to this link to upgrade your version https://vendor.example/Releases", ", Invalid ExpirationDate"), ex)
      End Try
      ' Only dates before today count as expired. A key expiring today still passes until the date
      ' changes.
      If (acctExp.CompareTo(DateTime.Now.Date) < 0) Then
        Throw New ExpiredException(String.Format("Your current version is expired{0}." & vbCrLf & "Go to this link to upgrade your version https://vendor.example/Releases", ", ExpirationDate= " & acctExp.ToString))

      End If
    End If

    Return appSec
  End Function

End Module
