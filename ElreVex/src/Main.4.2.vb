Imports System.Reflection
Imports System.Security.Cryptography.xml
Imports DAEIOBoard
Imports GdPicture
Imports HelperLibrary
Imports System.Web.Services

Partial Module Main

    ''' <summary>
    ''' Rebuilds colAvailableLocations from a DataSet the caller passes in. When no DataSet with
    ''' tables is given, it runs the eb_GetOrganizationLocations procedure and falls back to the
    ''' offline cache. The collection is emptied first, so after a failure it holds only the rows
    ''' added before the error, and the exception is only logged.
    ''' </summary>
    Public Sub LoadAvailableLocations(Optional dsLocations As DataSet = Nothing)
        Try
            If colAvailableLocations.Count > 0 Then
                colAvailableLocations.Clear()
            End If

            ' There are three possible sources: supplied data, a live web query when the
            ' connection is not marked as interrupted, or the cache. If caching is off and no live
            ' result arrives, dsLocations stays Nothing and the collection ends up empty.
            If dsLocations Is Nothing OrElse dsLocations.Tables.Count = 0 Then
                If Not g_ConnectionInteruption Then
                    g_strSQL = "EXECUTE eb_GetOrganizationLocations " & g_OrganizationSys
                    dsLocations = o.DataAccess.LoadSQLFromWeb_Async(g_strSQL)
                    ' A result counts as good only when it has at least one table. A good result
                    ' overwrites the cached copy, so a later offline run sees the current
                    ' locations.
                    If dsLocations IsNot Nothing AndAlso dsLocations.Tables.Count > 0 Then
                        If g_EnableOfflineCaching Then SaveToCache(DSName.OrganizationLocations, dsLocations)
                    Else
                        If g_EnableOfflineCaching Then
                            ' The live query gave nothing usable, so the cached copy is used
                            ' instead. The offline cache check timer is re-armed to run after
                            ' g_CheckConnectionInterval, and the period of -1 schedules it once
                            ' rather than repeatedly.
                            dsLocations = LoadFromCache(DSName.OrganizationLocations)
                            If MainScreenForm IsNot Nothing AndAlso MainScreenForm.tmrOfflineCacheCheck IsNot Nothing Then MainScreenForm.tmrOfflineCacheCheck.Change(g_CheckConnectionInterval, -1)
                        End If
                    End If
                Else
                    ' When the connection is already known to be down, the web call is skipped and
                    ' the timer is left alone; only the cache is read.
                    If g_EnableOfflineCaching Then
                        dsLocations = LoadFromCache(DSName.OrganizationLocations)
                    End If
                End If
            Else
                ' Supplied data is cached as well, so a caller that loaded locations elsewhere
                ' still keeps the offline copy current.
                If g_EnableOfflineCaching Then
                    SaveToCache(DSName.OrganizationLocations, dsLocations)
                End If
            End If

            If dsLocations IsNot Nothing AndAlso dsLocations.Tables.Count > 0 AndAlso dsLocations.Tables(0).Rows.Count >= 1 Then
                Dim i As Long
                Dim location As Location
                ' Each row becomes a Location added under its OrganizationLocationSys as the
                ' collection key. The Contains check stops a repeated key from making Add throw.
                ' For rows with keys 5, 7, 5 the collection ends with two items, and the first row
                ' for 5 is kept.
                For i = 0 To dsLocations.Tables(0).Rows.Count - 1
                    location = New Location()
                    location.LocationSys = o.DataAccess.DBOLong(dsLocations.Tables(0).Rows(i)("OrganizationLocationSys"))
                    location.LocationName = o.DataAccess.DBOStr(dsLocations.Tables(0).Rows(i)("LocationName"))
                    If Not colAvailableLocations.Contains(location.LocationSys) Then
                        colAvailableLocations.Add(location, location.LocationSys)
                    End If

                    location = Nothing
                Next
            End If
        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Rebuilds colAvailableStatuses from supplied data or from eb_GetAvailableStatuses. Unlike
    ''' locations and accounts, it has no offline cache and does not check g_ConnectionInteruption,
    ''' and the query uses the synchronous LoadSQLFromWeb.
    ''' </summary>
    Public Sub LoadAvailableStatuses(Optional dsStatuses As DataSet = Nothing)
        Try
            If colAvailableStatuses.Count > 0 Then
                colAvailableStatuses.Clear()
            End If

            If dsStatuses Is Nothing OrElse dsStatuses.Tables.Count = 0 Then
                g_strSQL = "EXEC eb_GetAvailableStatuses @OrganizationSys = " & g_OrganizationSys
                dsStatuses = o.DataAccess.LoadSQLFromWeb(g_strSQL)
            End If

            Dim i As Long
            ' ToList maps the DataSet rows onto BDStatus objects. If the query or the mapping
            ' throws, the exception is logged and the collection stays as it was cleared above.
            Dim statuses As List(Of DAEIOBoard.BasicData.BDStatus) = dsStatuses.ToList(Of DAEIOBoard.BasicData.BDStatus)()
            If statuses.Count > 0 AndAlso statuses.Count >= 1 Then
                For i = 0 To statuses.Count - 1
                    ' Statuses are keyed by StatusSys; when a StatusSys repeats, the first status
                    ' seen is kept.
                    If Not colAvailableStatuses.Contains(statuses(i).StatusSys) Then
                        colAvailableStatuses.Add(statuses(i), statuses(i).StatusSys)
                    End If
                Next
            End If
        Catch ex As Exception
            Log.WriteLine(ex)
        End Try


    End Sub

    ''' <summary>
    ''' Follows the same pattern for locales. A supplied DataSet with tables is used as is;
    ''' otherwise daBoard.GetLocales supplies the data, with no cache and no connection check.
    ''' </summary>
    Public Sub LoadLocales(Optional dsLocales As DataSet = Nothing)
        Try
            If colAvailableLocales.Count > 0 Then
                colAvailableLocales.Clear()
            End If

            If dsLocales Is Nothing OrElse dsLocales.Tables.Count = 0 Then
                dsLocales = daBoard.GetLocales()
            End If

            Dim i As Long

            Dim locales As List(Of DAEIOBoard.BasicData.BDLocale) = dsLocales.ToList(Of DAEIOBoard.BasicData.BDLocale)()
            If locales.Count > 0 AndAlso locales.Count >= 1 Then
                For i = 0 To locales.Count - 1
                    ' Keyed by LocaleSys; later rows whose key is already present are skipped.
                    If Not colAvailableLocales.Contains(locales(i).LocaleSys) Then
                        colAvailableLocales.Add(locales(i), locales(i).LocaleSys)
                    End If
                Next
            End If
        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Unlike the collections above, colAvailableResources is replaced by a new list at the end.
    ''' Clear therefore empties the old list object, and any code still holding that reference sees
    ''' it as empty.
    ''' </summary>
    Public Sub LoadAvailableResources(Optional dsResources As DataSet = Nothing)
        Try
            If colAvailableResources.Count > 0 Then
                colAvailableResources.Clear()
            End If

            If dsResources Is Nothing OrElse dsResources.Tables.Count = 0 Then
                ' If the connection is marked as interrupted and no data was supplied, nothing is
                ' fetched and dsResources stays Nothing. Any exception from the mapping below is
                ' logged and leaves the cleared list in place.
                If Not g_ConnectionInteruption Then
                    dsResources = daBoard.GetResourceList_Async(g_OrganizationSys, 0, 15000)
                End If
            End If

            Dim resources As List(Of DAEIOBoard.BasicData.BDResource) = dsResources.ToList(Of DAEIOBoard.BasicData.BDResource)()
            ' Resources whose ResourceSys is zero or less are dropped, and the rest are ordered by
            ' ResourceName. OrderBy is stable, so resources with equal names keep their row order.
            colAvailableResources = resources.Where(Function(x) x.ResourceSys > 0).OrderBy(Function(x) x.ResourceName).ToList()
        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Always queries the server or the cache and accepts no supplied DataSet. The organization
    ''' comes from o.CurrentUser.OrganizationSys rather than from the g_OrganizationSys used for
    ''' locations and statuses.
    ''' </summary>
    Public Sub LoadAvailableAccounts()
        Try
            Dim dsAccounts As DataSet = Nothing

            colAvailableAccounts.Clear()

            ' Uses the same live-then-cache fallback and timer re-arming as
            ' LoadAvailableLocations, with the Accounts cache entry.
            If Not g_ConnectionInteruption Then
                g_strSQL = "EXECUTE eb_GetAccounts " & o.CurrentUser.OrganizationSys
                dsAccounts = o.DataAccess.LoadSQLFromWeb_Async(g_strSQL)
                If dsAccounts IsNot Nothing AndAlso dsAccounts.Tables.Count > 0 Then
                    If g_EnableOfflineCaching Then SaveToCache(DSName.Accounts, dsAccounts)
                Else
                    If g_EnableOfflineCaching Then
                        dsAccounts = LoadFromCache(DSName.Accounts)
                        If MainScreenForm IsNot Nothing AndAlso MainScreenForm.tmrOfflineCacheCheck IsNot Nothing Then MainScreenForm.tmrOfflineCacheCheck.Change(g_CheckConnectionInterval, -1)
                    End If
                End If
            Else
                If g_EnableOfflineCaching Then
                    dsAccounts = LoadFromCache(DSName.Accounts)
                End If
            End If
            Dim i As Long

            If dsAccounts IsNot Nothing AndAlso dsAccounts.Tables.Count > 0 AndAlso dsAccounts.Tables(0).Rows.Count >= 1 Then
                Dim account As Account
                ' Each row becomes an Account keyed by AccountSys; duplicates are skipped and the
                ' first one is kept.
                For i = 0 To dsAccounts.Tables(0).Rows.Count - 1
                    account = New Account()
                    account.AccountSys = o.DataAccess.DBOLong(dsAccounts.Tables(0).Rows(i)("AccountSys"))
                    account.AccountName = o.DataAccess.DBOStr(dsAccounts.Tables(0).Rows(i)("AccountName"))
                    If Not colAvailableAccounts.Contains(account.AccountSys) Then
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
    ''' Closes each listed global form and sets its reference to Nothing, so code that checks the
    ''' reference later builds a new instance instead of reusing a closed one. The lock and unlock
    ''' screens are not touched here. All closes share one Try, so if one Close throws, the forms
    ''' after it stay open and the error is only logged.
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
            If StatusBoardForm IsNot Nothing Then

                ' The status board's refresh and marquee timers are stopped before Close so they
                ' are not left running while the form shuts down. They have their own Try, so a
                ' failure here does not prevent the close.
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
    ''' Closes and disposes the employee unlock form and the visible locked-screen instance. The
    ''' IsDisposed check skips a form that has already been disposed, on which Close would throw.
    ''' There is no handler here, so exceptions go to the caller.
    ''' </summary>
    Public Sub CloseLockAndUnlockScreen()
        If EmployeeLoginUnlockForm IsNot Nothing AndAlso Not EmployeeLoginUnlockForm.IsDisposed Then
            EmployeeLoginUnlockForm.Close()
            EmployeeLoginUnlockForm.Dispose()
            EmployeeLoginUnlockForm = Nothing
        End If
        ' frmLocked is reached through its shared CurrentInstance. Only a visible instance is
        ' closed, and the reference is not cleared here.
        If frmLocked.IsCurrentInstanceVisible Then
            frmLocked.CurrentInstance.Close()
            frmLocked.CurrentInstance.Dispose()
        End If
    End Sub

    ''' <summary>
    ''' Closing pass run after a login. It differs from CloseAllForms in which confirmation form it
    ''' keeps. For a guest who does not use the user login, LoggedInForm is closed and
    ''' GuestConfirmationForm is kept; otherwise GuestConfirmationForm is closed and LoggedInForm is
    ''' kept. It finishes by closing the lock and unlock screens as well.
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
            ' Relies on o.CurrentUser already describing the new login. The two branches are
            ' exclusive, so exactly one of LoggedInForm and GuestConfirmationForm is closed here.
            If Not g_GuestUseUserLogin AndAlso o.CurrentUser.Guest Then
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

            If closeLoginForm Then
                ' Runs after the branch above, so in effect it asks whether the form kept for this
                ' kind of user exists. Example: an employee logs in with LoggedInForm open;
                ' GuestConfirmationForm was just cleared, LoggedInForm is still set, so
                ' EmployeeLoginForm is closed. With closeLoginForm False, the login form always
                ' stays open.
                If LoggedInForm IsNot Nothing OrElse GuestConfirmationForm IsNot Nothing Then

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
            ' The lock screens are closed last. CloseLockAndUnlockScreen has no handler of its
            ' own, so its exceptions are logged by the Catch below.
            CloseLockAndUnlockScreen()
        Catch ex As Exception
            Log.WriteLine(ex)
        End Try

    End Sub

    ''' <summary>
    ''' Clears the selected event and resource and both in-progress flags, so the next resource
    ''' action starts from nothing.
    ''' </summary>
    Public Sub ClearResource()
        o.CurrentResource.SelectedEvent = Nothing
        o.CurrentResource.SelectedResource = Nothing
        o.CurrentResource.ResourceEventEditInProcess = False
        o.CurrentResource.ResourceReservationInProcess = False
    End Sub


    ''' <summary>
    ''' Ends the session on the server only when a session exists and the connection is not marked
    ''' as interrupted. The local reset below runs in every case, so an offline log-off still clears
    ''' the user.
    ''' </summary>
    Public Sub LogOff()
        If o.CurrentUser.lngSessionSys > 0 Then
            If Not g_ConnectionInteruption Then
                o.DataAccess.SetLogoffSession()
            End If
        End If

        ' colAvailableAccounts and colAvailableLocations are emptied, while the status, locale and
        ' resource collections are left as they are.
        colAvailableAccounts.Clear()
        colAvailableLocations.Clear()

        o.CurrentUser.IDCardParsedData = Nothing
        ' ContactSys, lngSessionSys and UserSys are reset to -1, and the guest and location keys
        ' to 0. With lngSessionSys at -1, the check above skips the server call on a repeated
        ' LogOff.
        o.CurrentUser.ContactSys = -1
        o.CurrentUser.FirstName = ""
        o.CurrentUser.Guest = False
        o.CurrentUser.GuestCompany = ""
        o.CurrentUser.GuestCompanySys = 0
        o.CurrentUser.StatusLocation = ""
        o.CurrentUser.StatusLocationSys = 0
        o.CurrentUser.GuestName = ""
        o.CurrentUser.GuestSignedIn = False
        o.CurrentUser.GuestToSeeContactSys = 0
        o.CurrentUser.GuestToSeeName = ""
        o.CurrentUser.LastName = ""
        o.CurrentUser.LoggedIn = False
        o.CurrentUser.OrganizationName = ""
        o.CurrentUser.lngSessionSys = -1
        o.CurrentUser.GuestLogSys = 0
        o.CurrentUser.GuestDOB = Nothing
        o.CurrentUser.GuestFiles.Clear()
        o.CurrentUser.GuestPreviousFiles.Clear()
        o.CurrentUser.GuestImages.Clear()
        o.CurrentUser.GuestPreviousImages.Clear()
        ' Files is cleared and then set to Nothing, whereas the guest file and image lists are
        ' only cleared and remain usable.
        If o.CurrentUser.Files IsNot Nothing Then
            o.CurrentUser.Files.Clear()
            o.CurrentUser.Files = Nothing
        End If
        o.CurrentUser.UserID = ""
        o.CurrentUser.UserPIN = ""
        o.CurrentUser.UserSys = -1
        ' These three objects are cleared and disposed, but the properties still hold them
        ' afterwards; only Files is set to Nothing.
        If o.CurrentUser.ContactNotesUnread IsNot Nothing Then
            o.CurrentUser.ContactNotesUnread.Clear()
            o.CurrentUser.ContactNotesUnread.Dispose()
        End If
        If o.CurrentUser.ContactStatus IsNot Nothing Then
            o.CurrentUser.ContactStatus.Clear()
            o.CurrentUser.ContactStatus.Dispose()
        End If


        If o.CurrentUser.EmployeeDetail IsNot Nothing Then
            o.CurrentUser.EmployeeDetail.Clear()
            o.CurrentUser.EmployeeDetail.Dispose()

        End If

        o.CurrentUser.UnreadNotesChecked = False


        ' Only the rows are removed, so the table keeps its columns for the next guest.
        If g_GuestQuestionAnswers IsNot Nothing AndAlso g_GuestQuestionAnswers.Rows.Count > 0 Then
            g_GuestQuestionAnswers.Rows.Clear()
        End If


        g_GuestHereToSeeList = Nothing


        o.CurrentUser.StatusName = ""
        o.CurrentUser.LastComment = ""
        o.CurrentUser.DateUpdated = Nothing
    End Sub

    ''' <summary>
    ''' Pulls a user ID out of magnetic stripe card data. Any non-empty input returns a string
    ''' ending in vbCr, even when no ID is found.
    ''' </summary>
    Public Function GetMagUserID(ByVal strDataString As String) As String
        ' Nothing or an empty string is returned unchanged, without the sentinel.
        If String.IsNullOrEmpty(strDataString) Then Return strDataString

        ' will use this as sentinel character to denote end of ID, thus if encountered it will exit out of the parsing loop
        Dim strSentinelCharacter = vbCr

        ' will use char sequence as delimiters for splitting the data based on standard's spec 
        Dim arrDelimiters As Char() = New Char() {"%"c, "^"c, "/"c, "?"c, ";"c, "="c}

        ' result 
        Dim strResult As String = String.Empty

        ' to store the result of string splitting 
        Dim arrStrValues As String()
        Dim arrSpecialValues As String()

        ' split raw data using newlines, indicating which are from track 1 or 2 
        arrStrValues = strDataString.Split((New String() {vbCr, vbLf}), StringSplitOptions.RemoveEmptyEntries)

        ' The input is split on vbCr and vbLf separately with RemoveEmptyEntries, so CR LF line
        ' ends produce no empty pieces. Exactly two lines selects the second line. One line, or
        ' three or more, selects the first line and also strips leading letters. Example:
        ' "%ABC^X?" & vbCr & ";987=1?" yields "987" from the second line.
        If arrStrValues.Length = 2 Then
            ' presumably id is from track 2, from second array element 
            arrSpecialValues = arrStrValues(1).Split(arrDelimiters, StringSplitOptions.RemoveEmptyEntries)
            ' from the special values, presumably, the ID is the first one 
            If arrSpecialValues.Length > 0 Then strResult = arrSpecialValues(0)
        ElseIf arrStrValues.Length > 0 Then
            ' presumably id is from track 1 as it is more descriptive, from first array element 
            arrSpecialValues = arrStrValues(0).Split(arrDelimiters, StringSplitOptions.RemoveEmptyEntries)
            ' from the special values, presumably, the ID is the first one 
            If arrSpecialValues.Length > 0 Then strResult = arrSpecialValues(0)

            ' Example: the single line "%B12345^DOE/JOHN?" splits into "B12345", "DOE" and "JOHN",
            ' and this loop removes the "B" to give "12345". A token made only of letters ends up
            ' as an empty string.
            While Not String.IsNullOrEmpty(strResult) AndAlso Char.IsLetter(strResult.Chars(0s))
                ' ensure first character is not a letter 
                ' strip off first char until its not a letter anymore.
                strResult = If(strResult.Length > 1, strResult.Substring(1s), String.Empty)
            End While

        End If

        ' process result 
        If Not strResult.EndsWith(strSentinelCharacter) Then
            ' add sentinel character 
            strResult &= strSentinelCharacter
        End If

        ' The pieces were split on vbCr, so strResult never contains one and the sentinel is
        ' always appended on this path. The example above returns "12345" & vbCr, and a fully
        ' stripped token returns just vbCr.
        Return strResult
    End Function

    ''' <summary>
    ''' Decodes the activation code and accepts it when the text before its first "|" matches the
    ''' registration code, ignoring case.
    ''' </summary>
    Public Function CheckActivation(strRegistationCode As String, strActivationCode As String) As Boolean
        'strRegistationCode is generated from EioboardAppUtility "Registration Code"
        'strActivationCode is generated from EioboardAppUtility "Activation Code"
        Dim dataString As String


        ' This initial True is always replaced below, either by the comparison result or by False
        ' when decoding or slicing throws.
        CheckActivation = True

        dataString = DecodeActivationCode(strActivationCode)


        Try
            ' If the decoded text has no "|", InStr returns 0 and Mid receives a length of -1,
            ' which throws. The Catch turns that into False. The same happens for an undecodable
            ' code, which DecodeActivationCode returns as "".
            If Mid(dataString, 1, InStr(dataString, "|") - 1).ToLower = strRegistationCode.ToLower Then
                CheckActivation = True
            Else
                CheckActivation = False
            End If
        Catch ex As Exception
            CheckActivation = False
            Log.WriteLine(ex)
        End Try


        Return CheckActivation
    End Function


    ''' <summary>
    ''' Encodes the registration code by XORing each character code with a character of KEY_STRING,
    ''' cycling through the key. Each result is appended as at least two decimal digits; on any
    ''' exception the result is "".
    ''' </summary>
    Public Function CreateActivationCode(strRegistrationCode As String) As String

        Dim LOOP_COUNTER As Integer
        Dim KEY_TMP As Integer
        Const KEY_STRING As String = "ACTIVATION_KEY_PLACEHOLDER"

        CreateActivationCode = ""

        Try
            For LOOP_COUNTER = 1 To Len(strRegistrationCode)
                ' Maps the 1-based position n onto key positions 1 to L, where L is the key
                ' length: n mod L, with 0 replaced by L. Example with L = 4: positions 1 to 5 use
                ' key characters 1, 2, 3, 4, 1.
                KEY_TMP = LOOP_COUNTER Mod Len(KEY_STRING)
                If KEY_TMP = 0 Then KEY_TMP = Len(KEY_STRING)
                ' Format "0#" pads values below 10 to two digits, turning 7 into "07".
                ' DecodeActivationCode reads fixed two-digit pairs, so the round trip holds only
                ' while every XOR value is below 100.
                CreateActivationCode += Format(Asc(Mid$(KEY_STRING, KEY_TMP, 1)) Xor Asc(Mid$(strRegistrationCode, LOOP_COUNTER, 1)), "0#").ToString
            Next
        Catch ex As Exception
            CreateActivationCode = ""
            Log.WriteLine(ex)
        End Try


    End Function

    ''' <summary>
    ''' Reverses CreateActivationCode. It reads the input two digits at a time, XORs each number
    ''' with the matching key character and appends the resulting character. A non-numeric pair
    ''' makes the conversion throw, and the result is then "".
    ''' </summary>
    Public Function DecodeActivationCode(strRegistrationCode As String) As String

        Dim LOOP_COUNTER As Integer
        Dim KEY_TMP As Integer
        Const KEY_STRING As String = "ACTIVATION_KEY_PLACEHOLDER"

        DecodeActivationCode = ""

        Try
            strRegistrationCode = strRegistrationCode
            For LOOP_COUNTER = 1 To Len(strRegistrationCode) Step 2
                ' The pair starting at odd position p is pair number p/2, rounded away from zero:
                ' 1 gives 1, 3 gives 2 and 5 gives 3. Pair k therefore uses the same key character
                ' that encoded character k.
                KEY_TMP = Math.Round(LOOP_COUNTER / 2, MidpointRounding.AwayFromZero) Mod Len(KEY_STRING)
                If KEY_TMP = 0 Then KEY_TMP = Len(KEY_STRING)
                ' Int turns the pair text into a number, which is formatted back to two digits and
                ' converted again to a number for the Xor. Chr then turns the resulting code back
                ' into a character.
                DecodeActivationCode += Chr(Asc(Mid$(KEY_STRING, KEY_TMP, 1)) Xor Format(Int(Mid$(strRegistrationCode, LOOP_COUNTER, 2)), "0#"))
            Next
        Catch ex As Exception
            DecodeActivationCode = ""
            Log.WriteLine(ex)
        End Try

    End Function

    ''' <summary>
    ''' Returns whether the application may continue. A successful ValidateRegistration returns True
    ''' at once, with no dialog. On failure, showDialogs False gives False, and showDialogs True
    ''' shows the trial and activation form.
    ''' </summary>
    Public Function CheckRegisteredVersion(showDialogs As Boolean, Optional skipValidation As Boolean = False) As Boolean
        If Not skipValidation Then
            Try
                EBInstaller.SoftwareActivation.ValidateRegistration(iSess, currVer, False)
                Return True
            Catch ex As Exception
                Log.WriteLine(ex, False)
                If Not showDialogs Then Return False
            End Try
        End If

        If showDialogs Then
            Try
                Dim frm As New EBInstaller.FormTrial()


                ' globalClass is created on first use, so the form can be resized and styled even
                ' if nothing else has set it up yet.
                If globalClass Is Nothing Then
                    globalClass = New Globals()
                End If
                globalClass.ResizeFormControls(frm, 16.0F)
                globalClass.SetFormStyle(frm)

                frm.lblTitle.Text = EBInstaller.SoftwareActivation.ApplicationName(iSess.EBInterface) & " Activation!"

                frm.Text = frm.lblTitle.Text

                frm.InstSess = iSess
                frm.AppVersion = currVer
                Try
                    ' If GetTrialDaysLeft throws, FormModeResult is not set here and the dialog
                    ' starts with the form's own default.
                    frm.TrialDaysLeft = iSess.GetTrialDaysLeft()
                    frm.FormModeResult = EBInstaller.FormActivation.FormMode.Trial ' set default behavior here depending from where crash occurs
                Catch ex As Exception
                    Log.WriteLine(ex)
                End Try
                ' Closing the dialog without OK ends the application only when no mode was chosen,
                ' or when trial mode was chosen with no days left or an unknown count. Example:
                ' Cancel in trial mode with 3 days left falls through and returns True.
                If frm.ShowDialog() <> DialogResult.OK Then
                    If Not frm.FormModeResult.HasValue OrElse (frm.FormModeResult.Value = EBInstaller.FormActivation.FormMode.Trial AndAlso (Not frm.TrialDaysLeft.HasValue OrElse frm.TrialDaysLeft.Value <= 0)) Then
                        ApplicationExit()
                        Return False
                    End If
                End If
            Catch ex As Exception
                Log.WriteLine(ex)
                Return False
            End Try
        End If

        ' With skipValidation True and showDialogs False, the result is False and no validation
        ' ran. Every path that reaches here with showDialogs True returns True, including a dialog
        ' closed with OK.
        If skipValidation AndAlso Not showDialogs Then
            Return False
        Else
            Return True
        End If

    End Function

    ''' <summary>
    ''' Runs the LoginCheck procedure with the stored credentials and validates the returned license
    ''' key. The resulting security object is discarded, and any exception, ExpiredException
    ''' included, goes to the caller.
    ''' </summary>
    Public Sub CheckLicenseKey()
        Dim dtsLoginCheck As DataSet

        ' Single quotes are doubled so each value stays inside its quoted string literal.
        g_strSQL = "EXEC LoginCheck @Username = '" & Replace(g_UserName, "'", "''") & "' , @Password = '" & Replace(g_Password, "'", "''") & "'"

        dtsLoginCheck = o.DataAccess.LoadSQLFromWeb_Async(g_strSQL)
        ValidateKeyEx(dtsLoginCheck)
    End Sub

    ''' <summary>
    ''' Reads only the first row of the first table. Returns Nothing when the DataSet is missing,
    ''' has no tables or lacks a LicenseKey column. Otherwise it throws ExpiredException for an
    ''' empty key or hands the key and organization numbers to the overload.
    ''' </summary>
    Public Function ValidateKeyEx(loginCheckData As DataSet) As EBLP.EBApplicationSecurity
        If loginCheckData IsNot Nothing AndAlso loginCheckData.Tables.Count > 0 Then
            Dim licenseKeyIndex As Integer = loginCheckData.Tables(0).Columns.IndexOf("LicenseKey")
            Dim organizationSysIndex As Integer = loginCheckData.Tables(0).Columns.IndexOf("OrganizationSys")
            Dim primaryOrganizationSysIndex As Integer = loginCheckData.Tables(0).Columns.IndexOf("PrimaryOrganizationSys")
            If licenseKeyIndex >= 0 Then
                Dim licenseKey As Object = loginCheckData.Tables(0).Rows(0)(licenseKeyIndex)
                Dim organizationSys As Object = loginCheckData.Tables(0).Rows(0)(organizationSysIndex)
                Dim primaryOrganizationSys As Object = -1
                ' PrimaryOrganizationSys is optional in the result; when the column is absent, -1
                ' is passed to the overload.
                If primaryOrganizationSysIndex >= 0 Then
                    primaryOrganizationSys = loginCheckData.Tables(0).Rows(0)(primaryOrganizationSysIndex)
                End If
                ' Nothing, DBNull and an empty string all count as a missing license key, and the
                ' exception message gives an invalid key as the reason.
                If licenseKey Is Nothing OrElse TypeOf licenseKey Is DBNull OrElse licenseKey = "" Then
                    Throw New ExpiredException(String.Format("Your current version is expired{0}." & vbCrLf & "Go to this link to upgrade your version http://www.upgrade-site.example", ", Invalid LicenseKey"))
                End If
                Return ValidateKeyEx(Convert.ToString(licenseKey), CLng(organizationSys), CLng(primaryOrganizationSys))
            End If
        End If
        Return Nothing
    End Function

End Module
