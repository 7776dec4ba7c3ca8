' Login checking, machine identification and device hooks for the kiosk's main module. Both
' CheckLogin overloads build an eb_LoginIDCheck command string. Before running it, they resolve
' g_Intranet through dbo.LoginCheck with the stored credentials, and the cached value lets later
' calls skip that step. They then run the command through o.DataAccess and pass the result to
' ValidateKeyEx; the full overload also copies the returned row into o.CurrentUser. The remaining
' members start and stop the CR5400 scanner and forward its data, throttle COM port resets, read
' the BIOS serial, computer name and IP addresses, dump module fields by reflection, and fill
' colAvailableGroups.
Imports System.Text.RegularExpressions
Imports HelperLibrary
Imports System.Management
Imports System.Windows.Forms
Imports KioskGemalto

Partial Module Main

    ''' <summary>
    ''' Returns the input unchanged unless it names the legacy host (case-insensitive) and is not
    ''' one of its two test or staging subdomains. In that case the whole address, path included, is
    ''' replaced by the fixed cloud URL. Null, empty or whitespace input is returned as is.
    ''' </summary>
    Private Function ConvertOldWebAddress(ByVal webAddr As String) As String
        Dim fullService As String = webAddr

        If String.IsNullOrWhiteSpace(webAddr) = False Then

            ' Both sides are lowercased before matching. An address on the legacy host that also
            ' contains the test subdomain passes this check but fails the next one, so it keeps
            ' its original value.
            If webAddr.ToLower().Contains("://kioskboard.example") OrElse webAddr.ToLower().Contains("www.kioskboard.example") Then
                If Not webAddr.ToLower().Contains("v10test.kioskboard.example") AndAlso Not webAddr.ToLower().Contains("v10staging.kioskboard.example") Then
                    fullService = "https://cloud.workplace.example/"
                End If
            End If

        End If

        Return fullService
    End Function

    Public Sub StartGemaltoCR5400()
        Log.WriteLine("Starting Gemalto Scanner CR5400")
        ' The logging and send-image flags are Booleans copied from the globals at start time.
        ' Changing g_enableCR5400Logging or g_enableCR5400SendImage later has no effect until the
        ' scanner is stopped and started again.
        GemaltoScannerCR5400.StartWihSettings(New GemaltoSettings(True, g_enableCR5400Logging, g_enableCR5400SendImage))
        Log.WriteLine("Started Gemalto Scanner CR5400")
    End Sub

    Public Sub StopGemaltoCR5400()
        Log.WriteLine("Stopping Gemalto Scanner CR5400")
        GemaltoScannerCR5400.Stop()
        Log.WriteLine("Stopped Gemalto Scanner CR5400")
    End Sub

    ''' <summary>
    ''' Handler for scanner data events. Any exception from parsing the document is logged here
    ''' rather than rethrown, so a bad document never propagates back into the scanner library's
    ''' event call.
    ''' </summary>
    Public Sub GemaltoCR5400DataReceived(sender As Object, data As DataSendEventArgs)
        Try
            Log.WriteLine("Gemalto Scanner CR5400 - Data Received.")
            InvokeGemaltoScannerDocumentParsed(data)
            Log.WriteLine("Gemalto Scanner CR5400 - Document Parsed.")
        Catch ex As Exception
            Log.WriteLine("[Gemalto Scanner CR5400 Error]: Data Received.")
            Log.WriteLine(ex)
        End Try
    End Sub

    Public Sub ComDeviceResilienceReset(sender As Object, e As HelperLibrary.EventArgs(Of Boolean))
        Log.WriteLine("Com Device Resilience - Event Received.")

        'Resets com ports if they haven't been reset in the last 30 seconds
        If (g_DeviceResiliency.DateUpdated.AddSeconds(30) < Date.Now) Then
            ' Throttles resets to one per 30 seconds. For example, with DateUpdated at 10:00:00,
            ' an event at 10:00:20 is ignored and one at 10:00:31 reinitialises the ports. The
            ' timestamp is written only after InitializePorts returns, so if that call throws, the
            ' next event retries immediately.
            MainScreenForm.InitializePorts(g_blnReaderDebugMode)
            g_DeviceResiliency.DateUpdated = Date.Now

            Log.WriteLine("Com Device Resilience - Com Ports Reset.")
        End If
    End Sub

    ''' <summary>
    ''' Has two modes. A regexTerm longer than one character lists only the public module fields
    ''' whose names match it, with no header. An empty or one-character term gives the full dump,
    ''' with a header, the version and a name-based exclusion filter. An invalid pattern makes the
    ''' Regex constructor throw, which lands in the Catch, so the exception text is returned
    ''' instead.
    ''' </summary>
    Public Function GetMainInfo(Optional ByVal regexTerm As String = "") As String
        Dim bld As New Text.StringBuilder

        Try
            ' Module members are shared, so GetFields returns the public shared fields and
            ' GetValue(Nothing) reads them without an instance. The sort by FieldInfoComparer
            ' makes the output order stable from call to call.
            Dim fields As System.Reflection.FieldInfo() = GetType(Main).GetFields
            Array.Sort(fields, New HelperLibrary.FieldInfoComparer)

            If regexTerm.Length > 1 AndAlso Not fields Is Nothing Then
                Dim r As New Regex(regexTerm)
                For Each field As System.Reflection.FieldInfo In fields
                    Dim m As Match = r.Match(field.Name)
                    If m.Success Then
                        bld.Append(String.Format(" {0}: {1}{2}", field.Name, field.GetValue(Nothing), vbNewLine))
                    End If
                Next
            ElseIf Not fields Is Nothing Then
                bld.Append("Main Information" & vbNewLine)
                bld.Append("________________" & vbNewLine)
                bld.Append(String.Format("{0} Version: {1}{2}", Globals.ExecutingAssemblyName, Globals.Version, vbNewLine))

                bld.Append("Settings >>> " & vbNewLine)
                For Each field As System.Reflection.FieldInfo In fields
                    ' A field is skipped if its name contains ErrUnhandledException, COMM_OPTION_,
                    ' colAvailable or password, or exactly equals one of the listed object and
                    ' helper names, all ignoring case. Every other public field is printed as "
                    ' Name: Value".
                    If field.Name.IndexOf("ErrUnhandledException", StringComparison.CurrentCultureIgnoreCase) < 0 _
                    AndAlso field.Name.IndexOf("COMM_OPTION_", StringComparison.CurrentCultureIgnoreCase) < 0 _
                    AndAlso field.Name.IndexOf("colAvailable", StringComparison.CurrentCultureIgnoreCase) < 0 _
                    AndAlso Not field.Name.Equals("globalClass", StringComparison.CurrentCultureIgnoreCase) _
                    AndAlso Not field.Name.Equals("iSess", StringComparison.CurrentCultureIgnoreCase) _
                    AndAlso Not field.Name.Equals("myService", StringComparison.CurrentCultureIgnoreCase) _
                    AndAlso Not field.Name.Equals("o", StringComparison.CurrentCultureIgnoreCase) _
                    AndAlso Not field.Name.Equals("ReportError", StringComparison.CurrentCultureIgnoreCase) _
                    AndAlso Not field.Name.Equals("g_strSQL", StringComparison.CurrentCultureIgnoreCase) _
                    AndAlso Not field.Name.Equals("Log", StringComparison.CurrentCultureIgnoreCase) _
                    AndAlso field.Name.IndexOf("password", StringComparison.CurrentCultureIgnoreCase) < 0 Then
                        bld.Append(String.Format(" {0}: {1}{2}", field.Name, field.GetValue(Nothing), vbNewLine))
                    End If
                Next
            End If

        Catch ex As Exception
            ' Whatever was appended before the failure is kept, and the exception text is added
            ' after it. The caller therefore gets partial settings plus the error rather than an
            ' exception.
            bld.Append(vbNewLine)
            bld.Append(String.Format("Exception: {0}{1}", AdvMessageBox.PrintExceptionRec(ex), vbNewLine))
            Log.WriteLine("[Handled Exception]: " & AdvMessageBox.PrintExceptionRec(ex))
        End Try

        Return bld.ToString.Trim
    End Function

    ''' <summary>
    ''' Takes the SerialNumber of the first Win32_BIOS instance returned by WMI and stops there. If
    ''' WMI returns no instance, the query fails, or the property is null (ToString then throws),
    ''' the result is an empty string.
    ''' </summary>
    Public Function GetBiosSerialNumber()
        Dim serialNumber As String = String.Empty

        Try
            Dim searcher As New ManagementObjectSearcher(" Select * From Win32_BIOS ")
            For Each obj As ManagementObject In searcher.Get()
                serialNumber = obj("SerialNumber").ToString()
                Exit For
            Next
        Catch ex As Exception
            Log.WriteLine("Exception in retrieving Bios SerialNumber")
            Log.WriteLine(ex)
        End Try

        Return serialNumber
    End Function

    ''' <summary>
    ''' Sets the ComputerName and IPAddress globals from the local machine name and the DNS
    ''' addresses of the host name.
    ''' </summary>
    Public Sub SetComputerNameAndIP()
        Try

            ComputerName = System.Windows.Forms.SystemInformation.ComputerName
            Dim ipAddr() As System.Net.IPAddress = System.Net.Dns.GetHostAddresses(System.Net.Dns.GetHostName)

            If ipAddr.Length > 0 Then
                For intIP As Integer = 0 To ipAddr.Length - 1
                    ' Drops IPv6 link-local, multicast and site-local addresses and keeps IPv4 and
                    ' other IPv6 addresses, joined with ", ". For example, IPv4 address A, then an
                    ' fe80 link-local address, then IPv4 address B gives "A, B".
                    If ipAddr(intIP).IsIPv6LinkLocal = False _
                    AndAlso ipAddr(intIP).IsIPv6Multicast = False _
                    AndAlso ipAddr(intIP).IsIPv6SiteLocal = False Then

                        If IPAddress <> String.Empty Then
                            IPAddress = IPAddress & ", "
                        End If

                        IPAddress = IPAddress & ipAddr(intIP).ToString
                    End If

                Next
            End If

        Catch ex As Exception
            ' On any failure both globals are blanked, so callers see empty strings rather than
            ' partial values.
            ComputerName = ""
            IPAddress = ""
            Log.WriteLine("Exception in Set Computer Name")
            Log.WriteLine(ex)
        End Try
    End Sub

    Public Function CheckLogin(loginSys As Integer) As Boolean
        Dim ds As DataSet
        Dim strSql As Object = ""
        Dim userID As String = Nothing
        Dim userPIN As String = Nothing

        If loginSys = 0 Then
            strSql = "EXEC eb_LoginIDCheck @UserID = " & o.DataAccess.DBIn(userID, False, False, False, False) & ", @UserPIN = '" & userPIN & "', @LoadContactInfo = '1'"
        Else
            strSql = "EXEC eb_LoginIDCheck @UserSys = " & loginSys & " , @UserPIN = '" & userPIN & "', @LoadContactInfo = '1'"
        End If

        strSql &= ", @IgnorePIN = 1"

        ' g_Intranet is resolved only once per process. After a successful dbo.LoginCheck, every
        ' later call in either overload skips this round trip.
        If g_Intranet Is Nothing Then
            Dim tmp_ds As New DataSet
            tmp_ds = o.DataAccess.LoadSQLFromWeb_Async("Exec dbo.LoginCheck @UserName=" & o.DataAccess.DBIn(g_UserName, False, False, False, False) & ", @Password=" & o.DataAccess.DBIn(g_Password, False, False, False, False))

            If Not tmp_ds Is Nothing AndAlso tmp_ds.Tables.Count > 0 AndAlso tmp_ds.Tables(0).Rows.Count > 0 Then
                Try
                    ' If the Intranet column cannot be converted, the error is only logged.
                    ' g_Intranet stays Nothing, which makes the check below throw.
                    g_Intranet = System.Convert.ToInt32(tmp_ds.Tables(0).Rows(0)("Intranet"))
                Catch ex As Exception
                    Log.WriteLine(ex)
                End Try
            End If
        End If

        If g_Intranet Is Nothing Then
            Throw New Exception("Invalid user credential, please adjust your settings first.")
        Else
            ' A zero Intranet value always adds the organization filter. Otherwise, userID and
            ' userPIN are never assigned in this overload, so the ElseIf adds the filter for any
            ' positive loginSys.
            If g_Intranet = 0 Then
                strSql &= ", @OrganizationSys = " & g_OrganizationSys
            ElseIf userID Is Nothing AndAlso loginSys > 0 AndAlso userPIN Is Nothing Then
                strSql &= ", @OrganizationSys = " & g_OrganizationSys
            End If
        End If

        CheckLogin = False

        Try
            ' A failed query is logged with the full command text and reported as a failed login
            ' rather than thrown.
            ds = o.DataAccess.LoadSQLFromWeb_Async(strSql)
        Catch ex As Exception
            Log.WriteLine("Exception in LoadSqlFromWeb " + strSql)
            Log.WriteLine(ex)
            Return False
        End Try

        If ds Is Nothing OrElse ds.Tables.Count = 0 Then
            Return False
        Else
            ' The status ids are taken from the first row only while g_lngInStatusSys is still
            ' unset (zero or below). Values already loaded by the full CheckLogin are therefore
            ' kept.
            If g_lngInStatusSys <= 0 Then
                g_lngInStatusSys = o.DataAccess.DBOLong(ds.Tables(0).Rows(0)("InStatusSys"))
                g_lngOutStatusSys = o.DataAccess.DBOLong(ds.Tables(0).Rows(0)("OutStatusSys"))
            End If

            'populate the access level information
            Try
                ' Only ExpiredException is turned into a message box and a False result. Any other
                ' exception from ValidateKeyEx propagates to the caller.
                ValidateKeyEx(ds)
            Catch ex As ExpiredException
                AdvMessageBox.Show(ex, "Error", AdvMessageBoxIcon.Error)
                Return False
            End Try

            Return True
        End If

    End Function

    ''' <summary>
    ''' Runs only when fingerprint login is enabled. A failure while detecting the SDK is treated as
    ''' "not installed". The capturer is kept in the Capturer global with a UrUAuthentication event
    ''' handler, and it starts capturing immediately.
    ''' </summary>
    Public Sub CheckSensorStatus()
        If g_EnableFingerPrint Then
            Try
                Try
                    UrUSDKInstalled = IsUrUSDKInstalled()
                Catch ex As Exception
                    UrUSDKInstalled = False
                    Log.WriteLine("Exception in checking UrUSDK")
                    Log.WriteLine(ex)
                End Try
                If UrUSDKInstalled Then
                    Try
                        Capturer = New DPFP.Capture.Capture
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
    ''' Full login. It builds the eb_LoginIDCheck call from either a login id (loginSys = 0) or a
    ''' user record id, runs it, validates the key, and copies the first result row into
    ''' o.CurrentUser. It returns True only when that copy completes without an exception.
    ''' </summary>
    Public Function CheckLogin(ByVal strLoginID As String, ByVal loginSys As Integer, ByVal strPIN As String,
        Optional ByVal blnFromSerialComs As Boolean = False,
        Optional ByVal validatePIN As Boolean = False,
        Optional ByVal ignoreUserID As Boolean = False,
        Optional ByVal isBiometricID As Boolean = False) As Boolean
        Dim bRtn As Boolean

        Dim strSQL As Object = ""

        ' Trimming here also affects the null checks below and the PIN masking in the error log,
        ' which must see the same PIN text that went into the command.
        If strLoginID IsNot Nothing Then strLoginID = strLoginID.Trim
        If strPIN IsNot Nothing Then strPIN = strPIN.Trim

        If loginSys = 0 Then
            ' The PIN is embedded as a quoted literal with single quotes doubled, and a null PIN
            ' becomes an empty literal. For example, 12'3 is sent as '12''3'.
            strSQL = "EXEC eb_LoginIDCheck @UserID = " & o.DataAccess.DBIn( _
                strLoginID, False, False, False, False) & ", @UserPIN = '" & If(strPIN, "").Replace("'", "''") & "', @LoadContactInfo = '1'"
        Else
            strSQL = "EXEC eb_LoginIDCheck @UserSys = " & loginSys & _
                " , @UserPIN = '" & If(strPIN, "").Replace("'", "''") & "', @LoadContactInfo = '1'"
        End If

        ' The server checks the PIN only when the caller asks for it, or when the login came from
        ' the serial badge reader and the badge-plus-PIN setting is on. In every other case it is
        ' told to ignore the PIN.
        If validatePIN OrElse (blnFromSerialComs AndAlso g_blnPINRequiredWithBadge) Then
            strSQL &= ", @IgnorePIN = 0"
        Else
            strSQL &= ", @IgnorePIN = 1"
        End If

        If ignoreUserID Then
            strSQL &= ", @IgnoreUserID = 1"
        End If
        ' A face scanner sends the BiometricID in place of the user ID.
        If isBiometricID Then strSQL &= ", @IsBiometricID = 1"

        ' Uses the same one-time dbo.LoginCheck lookup as the other overload, sharing the cached
        ' g_Intranet value.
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

        ' A zero Intranet value always restricts the lookup to g_OrganizationSys. Otherwise the
        ' restriction applies only to a bare record-id login. For example, Intranet 1, loginSys
        ' 42, no id and no PIN adds the filter, while the same call with a PIN does not.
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
            ' Before logging, the PIN is masked by replacing the exact escaped literal that was
            ' built above, so the log shows @UserPIN = '***'.
            Log.WriteLine("Exception in LoadSqlFromWeb " + CStr(strSQL).Replace("@UserPIN = '" & If(strPIN, "").Replace("'", "''") & "'", "@UserPIN = '***'"))
            Log.WriteLine(ex)

            Return False
        End Try

        Try
            ' A result with no tables counts as a failed login: the session is logged off and
            ' False is returned. A Nothing result continues on, and the block further down turns
            ' it into False.
            If ds IsNot Nothing AndAlso ds.Tables IsNot Nothing AndAlso ds.Tables.Count = 0 Then
                ' Login Fail -> this probably expected to not showing home page if login fail
                LogOff()
                Return False
            End If
        Catch ex As Exception
            Log.WriteLine(ex)
        End Try

        Try
            ' Only an expired key is reported to the user here. Other validation exceptions escape
            ' this method.
            ValidateKeyEx(ds)
        Catch ex As ExpiredException
            AdvMessageBox.Show(ex, "Error", AdvMessageBoxIcon.Error)
            Return False
        End Try

        Try
            ' Exit Try leaves bRtn at False.
            If ds Is Nothing Then
                bRtn = False
                Exit Try
            End If

            ' Optional name and PIN columns are reset to Nothing when absent, so values from a
            ' previous user are not carried over.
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
            ' These columns are read without a check. If one is missing, the exception is caught
            ' below and False is returned, but the fields assigned before it stay updated.
            o.CurrentUser.UserSys = o.DataAccess.DBOLong(ds.Tables(0).Rows(0).Item("UserSys"))
            o.CurrentUser.ContactSys = o.DataAccess.DBOLong(ds.Tables(0).Rows(0).Item("ContactSys"))
            o.CurrentUser.OrganizationSys = o.DataAccess.DBOLong(ds.Tables(0).Rows(0).Item("OrganizationSys"))
            o.CurrentUser.OrganizationName = o.DataAccess.DBOStr(ds.Tables(0).Rows(0).Item("OrgName"))
            o.CurrentUser.OrganizationLocationSys = o.DataAccess.DBOLong(ds.Tables(0).Rows(0).Item("OrganizationLocationSys"))
            g_lngInStatusSys = o.DataAccess.DBOLong(ds.Tables(0).Rows(0).Item("InStatusSys"))
            g_lngOutStatusSys = o.DataAccess.DBOLong(ds.Tables(0).Rows(0).Item("OutStatusSys"))
            ' The dataset is cached only after the core user and status fields have been read
            ' successfully.
            SaveToCache(DAEIOBoard.DSName.LoginCheck, ds)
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

                ' Guest details are refreshed only when the row marks a guest. For non-guests the
                ' Guest* fields keep their earlier values.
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
                    ' FullName is built from the first and last names set above, so this line must
                    ' stay after them.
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
                ' Without a UserTypeSys column, guests get the Guest type and everyone else gets
                ' type 1.
                o.CurrentUser.UserTypeSys = IIf(o.CurrentUser.Guest, UserTypes.Guest, 1)
            End If

            If o.DataAccess.CheckColumnExistsInDataSet(ds, "ShowLocationWithStatus") Then
                ' A DBNull flag is stored as 0, which reads as False.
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

            ' Only a result with exactly four tables replaces the contact status, unread notes and
            ' employee detail tables. Any other count leaves them as they were.
            If ds.Tables.Count = 4 Then
                o.CurrentUser.ContactStatus = ds.Tables(1)
                o.CurrentUser.ContactNotesUnread = ds.Tables(2)
                o.CurrentUser.EmployeeDetail = ds.Tables(3)
                o.CurrentUser.UnreadNotesChecked = False
            End If

            ' Time handling runs in its own Try, so a bad offset or date value is logged without
            ' failing the login.
            Try
                If o.DataAccess.CheckColumnExistsInDataSet(ds, "ServerTimeZoneOffset") Then
                    Dim value As Object = ds.Tables(0).Rows(0).Item("ServerTimeZoneOffset")
                    ' The offset is given in minutes. For example, 60 becomes a one-hour TimeSpan
                    ' and -300 becomes minus five hours.
                    HelperFunctions.ServerTimeZoneOffset = New TimeSpan(0, Convert.ToInt32(value), 0)
                End If
                If o.DataAccess.CheckColumnExistsInDataSet(ds, "ServerDateTime") Then
                    ServerTime = ds.Tables(0).Rows(0).Item("ServerDateTime")
                    ' CLng rounds the absolute drift to a whole number, so the clock is reset only
                    ' at 2 minutes or more after rounding. For example, a 1.4-minute drift rounds
                    ' to 1 and is ignored, while 1.6 rounds to 2 and triggers SetSystemDateTime.
                    If CLng(Math.Abs(ServerTime.Subtract(DateTime.Now).TotalMinutes)) > 1 Then
                        SetSystemDateTime()
                    End If
                End If
            Catch ex As Exception
                Log.WriteLine(ex)
            End Try

            ' The first table is cleared only after every read from it has finished.
            ds.Tables(0).Clear()
            ds.Tables(0).Dispose()

            ' Guests still return True but are not marked LoggedIn.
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
    ''' Rebuilds colAvailableGroups from the given dataset. If none is given, or it has no tables,
    ''' the organization's groups are fetched synchronously and the query text is left in g_strSQL.
    ''' Each row becomes a Group keyed by its GroupSys.
    ''' </summary>
    Public Sub LoadAvailableGroups(Optional ByVal dsGroups As DataSet = Nothing)
        Try
            If colAvailableGroups.Count > 0 Then
                colAvailableGroups.Clear()
            End If

            If dsGroups Is Nothing OrElse dsGroups.Tables.Count = 0 Then
                g_strSQL = "EXECUTE eb_GetOrganizationGroups " _
                    & g_OrganizationSys
                dsGroups = o.DataAccess.LoadSQLFromWeb(g_strSQL)
            End If

            ' If the fetch returns Nothing, this line throws. The Catch logs the error and the
            ' collection stays empty.
            If dsGroups.Tables.Count > 0 AndAlso
            dsGroups.Tables(0).Rows.Count >= 1 Then
                Dim GroupCounter As Long
                Dim tmpGroup As Group

                For GroupCounter = 0 To dsGroups.Tables(0).Rows.Count - 1
                    tmpGroup = New Group
                    tmpGroup.GroupSys = o.DataAccess.DBOLong(dsGroups.Tables(0).Rows(GroupCounter).Item("GroupSys"))
                    tmpGroup.GroupName = o.DataAccess.DBOStr(dsGroups.Tables(0).Rows(GroupCounter).Item("Name"))
                    ' Groups are added in row order. An exception partway through leaves the
                    ' groups added so far in the collection.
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
