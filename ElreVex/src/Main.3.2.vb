' Builds a diagnostic dump of the module's public fields, starts fingerprint capture, reads the
' BIOS serial, host name and IP list, signs users in through the eb_LoginIDCheck procedure, and
' loads the organization's groups. Both CheckLogin overloads share the nullable g_Intranet flag.
' It is resolved once through dbo.LoginCheck with g_UserName and g_Password, and later calls reuse
' it. It must be resolved before the login SQL is finished, because it decides whether
' @OrganizationSys is appended. The full overload copies the returned row into o.CurrentUser, the
' status globals and the cache, and may resync the system clock. LoadAvailableGroups fills
' colAvailableGroups from a supplied dataset or from the server.
Imports DAEIOBoard
Imports System.Data
Imports HelperLibrary
Imports System.Math
Imports System.Text
Imports System.Runtime.InteropServices

Partial Module Main

    ''' <summary>
    ''' Read only by CheckSensorStatus; while False, no SDK check or fingerprint capture happens.
    ''' </summary>
    Public g_EnableFingerPrint As Boolean
    ''' <summary>
    ''' Set by CheckSensorStatus; it is False whenever the SDK check throws.
    ''' </summary>
    Public UrUSDKInstalled As Boolean

    ''' <summary>
    ''' Returns a multi-line text report of the assembly version and the values of the module's
    ''' public fields. On any exception, the lines already built are kept and the exception text is
    ''' appended, so callers always get a string.
    ''' </summary>
    Public Function GetMainInfo() As String
        Dim sr As New Text.StringBuilder
        Dim sr2 As New Text.StringBuilder
        Try
            sr.Append("Main Information" & vbNewLine)
            sr.Append("________________" & vbNewLine)
            sr.Append(String.Format("{0} Version: {1}{2}", Globals.ExecutingAssemblyName, Globals.Version, vbNewLine))
            sr.Append("Settings >>> " & vbNewLine)
            ' GetFields without binding flags returns only public fields, so private module fields
            ' never appear in the report.
            Dim Fields As Reflection.FieldInfo() = GetType(Main).GetFields()

            Array.Sort(Fields, New FieldInfoComparer)

            For Each _info As System.Reflection.FieldInfo In Fields
                ' Names containing ErrUnhandledException, COMM_OPTION_, colAvailable or password
                ' anywhere, ignoring case, are skipped, as are seven exact names. For example, a
                ' field named g_Password is left out because it contains "password".
                If _info.Name.IndexOf("ErrUnhandledException", StringComparison.CurrentCultureIgnoreCase) < 0 AndAlso
                   _info.Name.IndexOf("COMM_OPTION_", StringComparison.CurrentCultureIgnoreCase) < 0 AndAlso
                   _info.Name.IndexOf("colAvailable", StringComparison.CurrentCultureIgnoreCase) < 0 AndAlso
                   Not _info.Name.Equals("globalClass", StringComparison.CurrentCultureIgnoreCase) AndAlso
                   Not _info.Name.Equals("iSess", StringComparison.CurrentCultureIgnoreCase) AndAlso
                   Not _info.Name.Equals("myService", StringComparison.CurrentCultureIgnoreCase) AndAlso
                   Not _info.Name.Equals("o", StringComparison.CurrentCultureIgnoreCase) AndAlso
                   Not _info.Name.Equals("ReportError", StringComparison.CurrentCultureIgnoreCase) AndAlso
                   Not _info.Name.Equals("g_strSQL", StringComparison.CurrentCultureIgnoreCase) AndAlso
                   Not _info.Name.Equals("Log", StringComparison.CurrentCultureIgnoreCase) AndAlso
                   _info.Name.IndexOf("password", StringComparison.CurrentCultureIgnoreCase) < 0 Then
                    ' Module fields are Shared, so GetValue is called with Nothing as the target;
                    ' a Nothing value formats as an empty string.
                    sr.Append(String.Format(" {0}: {1}{2}", _info.Name, _info.GetValue(Nothing), vbNewLine))
                End If
            Next
        Catch ex As Exception
            ' Keeps the partial report and adds the exception, and also writes it to the log.
            sr.Append(vbNewLine)
            sr.Append(String.Format("Exception: {0}{1}", AdvMessageBox.PrintExceptionRec(ex), vbNewLine))
            Log.WriteLine("[Handled Exception]: " & AdvMessageBox.PrintExceptionRec(ex))
        End Try
        ' Trim drops the trailing newline left by the last appended line.
        Return sr.ToString.Trim
    End Function

    ''' <summary>
    ''' Runs only when g_EnableFingerPrint is set. It first checks for the SDK, then starts capture
    ''' only if the SDK is present. Each stage has its own handler, so a failure is logged and never
    ''' reaches the caller.
    ''' </summary>
    Public Sub CheckSensorStatus()
        If g_EnableFingerPrint Then
            Try
                Try
                    ' Any exception from the check counts as "not installed", so capture is not
                    ' attempted.
                    UrUSDKInstalled = IsUrUSDKInstalled()
                Catch ex As Exception
                    UrUSDKInstalled = False
                    Log.WriteLine("Exception in checking UrUSDK")
                    Log.WriteLine(ex)
                End Try
                If UrUSDKInstalled Then
                    Try
                        Capturer = New DPFP.Capture.Capture
                        ' The handler is attached before StartCapture so that the first samples
                        ' already go to UrUAuthentication.
                        Capturer.EventHandler = New UrUAuthentication
                        Capturer.StartCapture()
                    Catch ex As Exception
                        Log.WriteLine("Exception in starting DigitalPersnal Capturer")
                        Log.WriteLine(ex)
                    End Try
                End If
            Catch ex As Exception
                Log.WriteLine("Exception in Checking DigitalPersonal Settings")
                Log.WriteLine(ex)
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Returns the SerialNumber of the first Win32_BIOS instance found by WMI, or an empty string
    ''' when there is no instance or the query fails. A null SerialNumber makes ToString throw,
    ''' which is caught, so the result is again empty.
    ''' </summary>
    Public Function GetBiosSerialNumber()
        Dim biosSerial As String = String.Empty

        Try
            'Request Manangement object for Bios
            Dim query As New System.Management.ManagementObjectSearcher(" Select * From Win32_BIOS ")

            For Each win32Bios As System.Management.ManagementObject In query.Get()
                biosSerial = win32Bios("SerialNumber").ToString()
                ' Only the first BIOS instance is used.
                Exit For
            Next
        Catch ex As Exception
            Log.WriteLine("Exception in retrieving Bios SerialNumber")
            Log.WriteLine(ex)
        End Try
        Return biosSerial
    End Function

    Public Sub SetComputerNameAndIP()
        Try
            Main.ComputerName = System.Windows.Forms.SystemInformation.ComputerName

            Dim ipAddresses As System.Net.IPAddress() = System.Net.Dns.GetHostAddresses(System.Net.Dns.GetHostName())

            If ipAddresses.Length > 0 Then
                For _idx As Integer = 0 To ipAddresses.Length - 1
                    If ipAddresses(_idx).IsIPv6LinkLocal = False AndAlso
                        ipAddresses(_idx).IsIPv6Multicast = False AndAlso
                        ipAddresses(_idx).IsIPv6SiteLocal = False Then

                        ' The separator is added only when IPAddress already holds text; VB treats
                        ' Nothing as equal to an empty string here, so the first entry gets no
                        ' leading comma.
                        If IPAddress <> String.Empty Then
                            IPAddress += ", "
                        End If

                        IPAddress += ipAddresses(_idx).ToString()
                    End If
                Next
            End If
        Catch ex As Exception
            ' On failure both values are blanked, which discards any addresses appended before the
            ' exception.
            Main.ComputerName = ""
            Main.IPAddress = ""
            Log.WriteLine("Exception in Set Computer Name")
            Log.WriteLine(ex)
        End Try
    End Sub

    Public Function CheckLogin(ByVal loginSys As Integer) As Boolean
        Dim bRtn As Boolean

        Dim strSQL As Object = ""
        Dim strLoginID As String = Nothing
        Dim strPIN As String = Nothing

        If loginSys = 0 Then
            strSQL = "EXEC eb_LoginIDCheck @UserID = " & o.DataAccess.DBIn( _
                strLoginID, False, False, False, False) & ", @UserPIN = '" & strPIN & "', @LoadContactInfo = '1'"
        Else
            strSQL = "EXEC eb_LoginIDCheck @UserSys = " & loginSys & _
                " , @UserPIN = '" & strPIN & "', @LoadContactInfo = '1'"
        End If

        strSQL = strSQL & ", @IgnorePIN = 1"

        ' g_Intranet is looked up once with the stored credentials and kept for later calls. If no
        ' row comes back, or Intranet cannot be converted, it stays empty and the next check
        ' throws to the caller instead of returning False.
        If Not g_Intranet.HasValue Then
            Dim dsLoginCheck As New DataSet
            dsLoginCheck = o.DataAccess.LoadSQLFromWeb_Async("Exec dbo.LoginCheck @UserName=" & o.DataAccess.DBIn(g_UserName, False, False, False, False) &
                                     ", @Password=" & o.DataAccess.DBIn(g_Password, False, False, False, False))
            If dsLoginCheck IsNot Nothing AndAlso dsLoginCheck.Tables.Count > 0 AndAlso dsLoginCheck.Tables(0).Rows.Count > 0 Then
                Try
                    g_Intranet = Convert.ToInt32(dsLoginCheck.Tables(0).Rows(0).Item("Intranet"))
                Catch ex As Exception
                    Log.WriteLine(ex)
                End Try

            End If

        End If

        If Not g_Intranet.HasValue Then
            Throw New Exception("Invalid user credential, please adjust your settings first.")
        End If

        ' Intranet 0 always scopes the call to g_OrganizationSys. Here the ID and PIN are always
        ' Nothing, so any positive loginSys is also scoped through the second branch. Example:
        ' g_Intranet = 1 and loginSys = 42 gives ", @OrganizationSys = …".
        If g_Intranet.HasValue AndAlso g_Intranet.Value = 0 Then
            strSQL &= ", @OrganizationSys = " & g_OrganizationSys
        ElseIf strLoginID Is Nothing AndAlso loginSys > 0 AndAlso strPIN Is Nothing Then
            strSQL &= ", @OrganizationSys = " & g_OrganizationSys
        End If

        bRtn = False
        Dim ds As DataSet
        Try
            ' A failed server call is logged with its SQL and reported as False instead of
            ' raising.
            ds = o.DataAccess.LoadSQLFromWeb_Async(strSQL)
        Catch ex As Exception
            Log.WriteLine("Exception in LoadSqlFromWeb " + strSQL)
            Log.WriteLine(ex)

            Return False
        End Try
        ' Only the presence of tables is checked here; rows are not read.
        If ds Is Nothing OrElse ds.Tables.Count = 0 Then
            bRtn = False
        Else
            Try
                ' Only ExpiredException is turned into a message and False; any other exception
                ' from ValidateKeyEx reaches the caller.
                ValidateKeyEx(ds)
            Catch ex As ExpiredException
                AdvMessageBox.Show(ex, "Error", AdvMessageBoxIcon.Error)
                Return False
            End Try

            bRtn = True
        End If
        Return bRtn
    End Function

    ''' <summary>
    ''' Full login. It trims the inputs, builds the eb_LoginIDCheck call, resolves g_Intranet as the
    ''' other overload does, then copies row 0 of table 0 into o.CurrentUser and the global status
    ''' values. It returns True only when that copying finishes; any exception there is logged and
    ''' gives False, but values already assigned stay set.
    ''' </summary>
    Public Function CheckLogin(ByVal strLoginID As String, ByVal loginSys As Integer, ByVal strPIN As String,
        Optional ByVal blnFromSerialComs As Boolean = False,
        Optional ByVal validatePIN As Boolean = False,
        Optional ByVal ignoreUserID As Boolean = False) As Boolean
        Dim bRtn As Boolean

        Dim strSQL As Object = ""

        If strLoginID IsNot Nothing Then strLoginID = strLoginID.Trim
        If strPIN IsNot Nothing Then strPIN = strPIN.Trim

        If loginSys = 0 Then
            strSQL = "EXEC eb_LoginIDCheck @UserID = " & o.DataAccess.DBIn( _
                strLoginID, False, False, False, False) & ", @UserPIN = '" & If(strPIN, "").Replace("'", "''") & "', @LoadContactInfo = '1'"
        Else
            strSQL = "EXEC eb_LoginIDCheck @UserSys = " & loginSys & _
                " , @UserPIN = '" & If(strPIN, "").Replace("'", "''") & "', @LoadContactInfo = '1'"
        End If

        ' The server checks the PIN when the caller asks for it, or when the login comes from
        ' serial comms and g_blnPINRequiredWithBadge is set; otherwise it is told to ignore it.
        If validatePIN OrElse (blnFromSerialComs AndAlso g_blnPINRequiredWithBadge) Then
            strSQL &= ", @IgnorePIN = 0"
        Else
            strSQL &= ", @IgnorePIN = 1"
        End If

        If ignoreUserID Then
            strSQL &= ", @IgnoreUserID = 1"
        End If

        If Not g_Intranet.HasValue Then
            Dim dsLoginCheck As New DataSet
            dsLoginCheck = o.DataAccess.LoadSQLFromWeb_Async("Exec dbo.LoginCheck @UserName=" & o.DataAccess.DBIn(g_UserName, False, False, False, False) &
                                     ", @Password=" & o.DataAccess.DBIn(g_Password, False, False, False, False))
            If dsLoginCheck IsNot Nothing AndAlso dsLoginCheck.Tables.Count > 0 AndAlso dsLoginCheck.Tables(0).Rows.Count > 0 Then
                Try
                    g_Intranet = Convert.ToInt32(dsLoginCheck.Tables(0).Rows(0).Item("Intranet"))
                Catch ex As Exception
                    Log.WriteLine(ex)
                End Try

            End If

        End If

        If Not g_Intranet.HasValue Then
            Throw New Exception("Invalid user credential, please adjust your settings first.")
        End If

        If g_Intranet.HasValue AndAlso g_Intranet.Value = 0 Then
            strSQL &= ", @OrganizationSys = " & g_OrganizationSys
        ElseIf strLoginID Is Nothing AndAlso loginSys > 0 AndAlso strPIN Is Nothing Then
            strSQL &= ", @OrganizationSys = " & g_OrganizationSys
        End If

        bRtn = False
        Dim ds As DataSet
        Try
            ds = o.DataAccess.LoadSQLFromWeb_Async(strSQL)
        Catch ex As Exception
            ' Masks the PIN before logging by replacing the exact quoted fragment built above;
            ' this only works while the escaping here matches the escaping used when the SQL was
            ' built.
            Log.WriteLine("Exception in LoadSqlFromWeb " + CStr(strSQL).Replace("@UserPIN = '" & If(strPIN, "").Replace("'", "''") & "'", "@UserPIN = '***'"))
            Log.WriteLine(ex)

            Return False
        End Try

        Try
            ' A dataset with no tables means the login failed; the session is logged off and False
            ' is returned.
            If ds IsNot Nothing AndAlso ds.Tables IsNot Nothing AndAlso ds.Tables.Count = 0 Then
                ' Login Fail -> this probably expected to not showing home page if login fail
                LogOff()
                Return False
            End If
        Catch ex As Exception
            Log.WriteLine(ex)
        End Try

        Try
            ' Only an expired key becomes False here; other exceptions propagate to the caller.
            ValidateKeyEx(ds)
        Catch ex As ExpiredException
            AdvMessageBox.Show(ex, "Error", AdvMessageBoxIcon.Error)
            Return False
        End Try

        Try
            If ds Is Nothing Then
                bRtn = False
                ' Exit Try skips the copying, so the method returns False.
                Exit Try
            End If

            ' Optional name and PIN columns reset the property to Nothing when absent, so values
            ' from an earlier user do not carry over.
            If ds.Tables(0).Columns.Contains("FirstName") Then
                o.CurrentUser.FirstName = o.DataAccess.DBOStr(ds.Tables(0).Rows(0).Item("FirstName"))
            Else
                o.CurrentUser.FirstName = Nothing
            End If
            If ds.Tables(0).Columns.Contains("LastName") Then
                o.CurrentUser.LastName = o.DataAccess.DBOStr(ds.Tables(0).Rows(0).Item("LastName"))
            Else
                o.CurrentUser.LastName = Nothing
            End If
            If ds.Tables(0).Columns.Contains("UserID") Then
                o.CurrentUser.UserID = o.DataAccess.DBOStr(ds.Tables(0).Rows(0).Item("UserID"))
            Else
                o.CurrentUser.UserID = Nothing
            End If

            If ds.Tables(0).Columns.Contains("UserPIN") Then
                o.CurrentUser.UserPIN = o.DataAccess.DBOStr(ds.Tables(0).Rows(0).Item("UserPIN"))
            Else
                o.CurrentUser.UserPIN = Nothing
            End If
            ' These columns are read without a check, and Rows(0) needs at least one row. A
            ' missing column or an empty table throws, giving False with o.CurrentUser partly
            ' updated.
            o.CurrentUser.UserSys = o.DataAccess.DBOLong(ds.Tables(0).Rows(0).Item("UserSys"))
            o.CurrentUser.ContactSys = o.DataAccess.DBOLong(ds.Tables(0).Rows(0).Item("ContactSys"))
            o.CurrentUser.OrganizationSys = o.DataAccess.DBOLong(ds.Tables(0).Rows(0).Item("OrganizationSys"))
            o.CurrentUser.OrganizationName = o.DataAccess.DBOStr(ds.Tables(0).Rows(0).Item("OrgName"))
            o.CurrentUser.OrganizationLocationSys = o.DataAccess.DBOLong(ds.Tables(0).Rows(0).Item("OrganizationLocationSys"))
            g_lngInStatusSys = o.DataAccess.DBOLong(ds.Tables(0).Rows(0).Item("InStatusSys"))
            g_lngOutStatusSys = o.DataAccess.DBOLong(ds.Tables(0).Rows(0).Item("OutStatusSys"))
            ' Caches the login dataset under DSName.LoginCheck before table 0 is cleared below.
            SaveToCache(DSName.LoginCheck, ds)
            ' Marquee settings change only when their columns are present; otherwise the earlier
            ' values remain.
            If ds.Tables(0).Columns.Contains("MarqueeText") Then
                o.CurrentUser.MarqueeText = o.DataAccess.DBOStr(ds.Tables(0).Rows(0).Item("MarqueeText"))
            End If
            If ds.Tables(0).Columns.Contains("MarqueeFontSize") Then
                o.CurrentUser.MarqueeFontSize = o.DataAccess.DBOLong(ds.Tables(0).Rows(0).Item("MarqueeFontSize"))
            End If
            If ds.Tables(0).Columns.Contains("MarqueeFontColorCode") Then
                o.CurrentUser.MarqueeFontColorCode = o.DataAccess.DBOStr(ds.Tables(0).Rows(0).Item("MarqueeFontColorCode"))
            End If
            If ds.Tables(0).Columns.Contains("MarqueeScrolling") Then
                o.CurrentUser.MarqueeScrolling = o.DataAccess.DBOBoolean(ds.Tables(0).Rows(0).Item("MarqueeScrolling"))
            End If
            If ds.Tables(0).Columns.Contains("MarqueeScrollRate") Then
                o.CurrentUser.MarqueeScrollRate = o.DataAccess.DBOLong(ds.Tables(0).Rows(0).Item("MarqueeScrollRate"))
            End If
            If o.DataAccess.CheckColumnExistsInDataSet(ds, "NotificationsDisabled") Then
                o.CurrentUser.NotificationsDisabled = o.DataAccess.DBOBoolean(ds.Tables(0).Rows(0).Item("NotificationsDisabled"))
            End If
            If o.DataAccess.CheckColumnExistsInDataSet(ds, "Guest") Then
                o.CurrentUser.Guest = o.DataAccess.DBOBoolean(ds.Tables(0).Rows(0).Item("Guest"))

                ' Guest details are read only for guests. GuestName is taken from FullName after
                ' the first and last names above have been set.
                If o.CurrentUser.Guest Then
                    If ds.Tables(0).Columns.Contains("CompanyName") Then
                        o.CurrentUser.GuestCompany = o.DataAccess.DBOStr(ds.Tables(0).Rows(0).Item("CompanyName"))
                    Else
                        o.CurrentUser.GuestCompany = ""
                    End If
                    If ds.Tables(0).Columns.Contains("AccountSys") Then
                        o.CurrentUser.GuestCompanySys = o.DataAccess.DBOLong(ds.Tables(0).Rows(0).Item("AccountSys"))
                    Else
                        o.CurrentUser.GuestCompanySys = 0
                    End If
                    o.CurrentUser.GuestName = o.CurrentUser.FullName

                    If ds.Tables(0).Columns.Contains("ToSeeContactSys") Then
                        o.CurrentUser.GuestToSeeContactSys = o.DataAccess.DBOLong(ds.Tables(0).Rows(0).Item("ToSeeContactSys"))
                    Else
                        o.CurrentUser.GuestToSeeContactSys = 0
                    End If
                    If ds.Tables(0).Columns.Contains("ToSeeName") Then
                        o.CurrentUser.GuestToSeeName = o.DataAccess.DBOStr(ds.Tables(0).Rows(0).Item("ToSeeName"))
                    Else
                        o.CurrentUser.GuestToSeeName = ""
                    End If
                    If ds.Tables(0).Columns.Contains("GuestSignedIn") Then
                        o.CurrentUser.GuestSignedIn = o.DataAccess.DBOBoolean(ds.Tables(0).Rows(0).Item("GuestSignedIn"))
                    Else
                        o.CurrentUser.GuestSignedIn = False
                    End If

                End If

            End If


            If o.DataAccess.CheckColumnExistsInDataSet(ds, "LocationSys") Then
                o.CurrentUser.StatusLocationSys = o.DataAccess.DBOLong(ds.Tables(0).Rows(0).Item("LocationSys"))
            End If
            If o.DataAccess.CheckColumnExistsInDataSet(ds, "LocationName") Then
                o.CurrentUser.StatusLocation = o.DataAccess.DBOStr(ds.Tables(0).Rows(0).Item("LocationName"))
            End If

            If o.DataAccess.CheckColumnExistsInDataSet(ds, "UserTypeSys") Then
                o.CurrentUser.UserTypeSys = o.DataAccess.DBOLong(ds.Tables(0).Rows(0).Item("UserTypeSys"))
            Else
                ' Without a UserTypeSys column, the type comes from the guest flag: Guest for
                ' guests, Employee otherwise.
                o.CurrentUser.UserTypeSys = IIf(o.CurrentUser.Guest, UserTypes.Guest, UserTypes.Employee)
            End If

            If o.DataAccess.CheckColumnExistsInDataSet(ds, "ShowLocationWithStatus") Then
                ' A DBNull value becomes 0, that is False, before DBOBoolean is applied.
                o.CurrentUser.ShowLocationWithStatus = IIf(IsDBNull(ds.Tables(0).Rows(0).Item("ShowLocationWithStatus")), 0, o.DataAccess.DBOBoolean(ds.Tables(0).Rows(0).Item("ShowLocationWithStatus")))
            End If
            If o.DataAccess.CheckColumnExistsInDataSet(ds, "ShowLocationInStatusComment") Then
                o.CurrentUser.ShowLocationInStatusComment = IIf(IsDBNull(ds.Tables(0).Rows(0).Item("ShowLocationInStatusComment")), 0, o.DataAccess.DBOBoolean(ds.Tables(0).Rows(0).Item("ShowLocationInStatusComment")))
            End If

            If o.DataAccess.CheckColumnExistsInDataSet(ds, "ShowCustomerLocationWithStatus") Then
                o.CurrentUser.ShowCustomerLocationWithStatus = IIf(IsDBNull(ds.Tables(0).Rows(0).Item("ShowCustomerLocationWithStatus")), 0, o.DataAccess.DBOBoolean(ds.Tables(0).Rows(0).Item("ShowCustomerLocationWithStatus")))
            End If
            If o.DataAccess.CheckColumnExistsInDataSet(ds, "ShowCustomerLocationInStatusComment") Then
                o.CurrentUser.ShowCustomerLocationInStatusComment = IIf(IsDBNull(ds.Tables(0).Rows(0).Item("ShowCustomerLocationInStatusComment")), 0, o.DataAccess.DBOBoolean(ds.Tables(0).Rows(0).Item("ShowCustomerLocationInStatusComment")))
            End If

            ' Only a result with exactly four tables supplies status, unread notes and employee
            ' detail. UnreadNotesChecked is reset so the new unread notes are checked again. Any
            ' other table count leaves these properties unchanged.
            If ds.Tables.Count = 4 Then
                o.CurrentUser.ContactStatus = ds.Tables(1)
                o.CurrentUser.ContactNotesUnread = ds.Tables(2)
                o.CurrentUser.EmployeeDetail = ds.Tables(3)
                o.CurrentUser.UnreadNotesChecked = False
            End If

            ' The time settings have their own handler so that a bad value does not fail the
            ' login.
            Try
                If o.DataAccess.CheckColumnExistsInDataSet(ds, "ServerTimeZoneOffset") Then
                    Dim value As Object = ds.Tables(0).Rows(0).Item("ServerTimeZoneOffset")
                    ' The offset is in minutes; for example, -300 gives a TimeSpan of minus five
                    ' hours.
                    HelperFunctions.ServerTimeZoneOffset = New TimeSpan(0, Convert.ToInt32(value), 0)
                End If
                If o.DataAccess.CheckColumnExistsInDataSet(ds, "ServerDateTime") Then
                    ServerTime = ds.Tables(0).Rows(0).Item("ServerDateTime")
                    ' The clock is resynced when the difference, rounded by CLng, is more than one
                    ' minute. CLng rounds halves to even: 90 seconds is 1.5, which rounds to 2 and
                    ' triggers a sync, while 30 seconds is 0.5, which rounds to 0 and does not.
                    If CLng(Abs(ServerTime.Subtract(DateTime.Now).TotalMinutes)) > 1 Then
                        SetSystemDateTime()
                    End If
                End If
            Catch ex As Exception
                Log.WriteLine(ex)
            End Try

            ' Table 0 is emptied and disposed only after every value has been read from it.
            ds.Tables(0).Clear()
            ds.Tables(0).Dispose()

            ' Guests are never marked LoggedIn, and their existing LoggedIn value is left
            ' untouched.
            If Not o.CurrentUser.Guest Then
                o.CurrentUser.LoggedIn = True
            End If
            bRtn = True
        Catch ex As Exception
            Log.WriteLine(ex)
        End Try

        Return bRtn
    End Function

    ''' <summary>
    ''' Replaces colAvailableGroups with one Group per row, keyed by GroupSys. If adding a row
    ''' throws, for example on a repeated key, the loop stops, the exception is logged, and the
    ''' groups added so far are kept.
    ''' </summary>
    Public Sub LoadAvailableGroups(Optional ByVal dsGroups As DataSet = Nothing)
        Try
            ' Clearing first makes each call a full reload instead of a merge.
            If colAvailableGroups.Count > 0 Then
                colAvailableGroups.Clear()
            End If

            ' A supplied dataset with tables is used as is; a missing or empty one triggers a
            ' fetch for g_OrganizationSys through the shared g_strSQL field.
            If dsGroups Is Nothing OrElse dsGroups.Tables.Count = 0 Then
                g_strSQL = "EXECUTE eb_GetOrganizationGroups " _
                    & g_OrganizationSys
                dsGroups = o.DataAccess.LoadSQLFromWeb(g_strSQL)
            End If

            ' Without any tables or rows the collection stays empty.
            If dsGroups.Tables.Count > 0 AndAlso
            dsGroups.Tables(0).Rows.Count >= 1 Then
                Dim GroupCounter As Long
                Dim tmpGroup As Group

                For GroupCounter = 0 To dsGroups.Tables(0).Rows.Count - 1
                    tmpGroup = New Group
                    tmpGroup.GroupSys = o.DataAccess.DBOLong(dsGroups.Tables(0).Rows(GroupCounter).Item("GroupSys"))
                    tmpGroup.GroupName = o.DataAccess.DBOStr(dsGroups.Tables(0).Rows(GroupCounter).Item("Name"))
                    colAvailableGroups.Add(tmpGroup,
                        tmpGroup.GroupSys)
                    tmpGroup = Nothing
                Next
            End If
        Catch ex As Exception
            Log.WriteLine(ex)
        End Try

    End Sub

End Module
