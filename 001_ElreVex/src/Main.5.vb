Imports System.Text.RegularExpressions
Imports HelperLibrary
Imports System.Management
Imports System.Windows.Forms
Imports KioskGemalto

Partial Module Main

    Private Function ConvertOldWebAddress(ByVal webAddr As String) As String
        Dim fullService As String = webAddr

        If String.IsNullOrWhiteSpace(webAddr) = False Then

            ' Only addresses on the listed host are replaced with the fixed cloud service address.
            ' The two excluded hosts pass through unchanged, and so does blank or empty input.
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
        GemaltoScannerCR5400.StartWihSettings(New GemaltoSettings(True, g_enableCR5400Logging, g_enableCR5400SendImage))
        Log.WriteLine("Started Gemalto Scanner CR5400")
    End Sub

    Public Sub StopGemaltoCR5400()
        Log.WriteLine("Stopping Gemalto Scanner CR5400")
        GemaltoScannerCR5400.Stop()
        Log.WriteLine("Stopped Gemalto Scanner CR5400")
    End Sub

    Public Sub GemaltoCR5400DataReceived(sender As Object, data As DataSendEventArgs)
        Try
            Log.WriteLine("Gemalto Scanner CR5400 - Data Received.")
            ' Parsing errors are logged and swallowed here, so they never reach the scanner's
            ' event source.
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
            ' The event can arrive repeatedly, so reinitialising is limited to once per 30
            ' seconds. For example, after a reset at t=0 s, events up to t=30 s are ignored.
            MainScreenForm.InitializePorts(g_blnReaderDebugMode)
            ' The stamp is set only after InitializePorts returns, so if that call throws, the
            ' next event tries the reset again.
            g_DeviceResiliency.DateUpdated = Date.Now

            Log.WriteLine("Com Device Resilience - Com Ports Reset.")
        End If
    End Sub

    Public Function GetMainInfo(Optional ByVal regexTerm As String = "") As String
        Dim bld As New Text.StringBuilder

        Try
            ' These are the module's public shared fields, sorted so the report keeps a stable
            ' order.
            Dim fields As System.Reflection.FieldInfo() = GetType(Main).GetFields
            Array.Sort(fields, New HelperLibrary.FieldInfoComparer)

            ' A term of one character or less falls through to the full settings report. A longer
            ' term lists every field whose name matches.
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
                    ' Object handles, the log and error reporters, the SQL text and any field with
                    ' "password" in its name are left out of the report.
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
            bld.Append(vbNewLine)
            bld.Append(String.Format("Exception: {0}{1}", AdvMessageBox.PrintExceptionRec(ex), vbNewLine))
            Log.WriteLine("[Handled Exception]: " & AdvMessageBox.PrintExceptionRec(ex))
        End Try

        ' Trim drops the trailing newline from the last line.
        Return bld.ToString.Trim
    End Function

    Public Function GetBiosSerialNumber()
        Dim serialNumber As String = String.Empty

        Try
            Dim searcher As New ManagementObjectSearcher(" Select * From Win32_BIOS ")
            ' Only the first BIOS instance is read. With no instance or on error the result stays
            ' empty.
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

    Public Sub SetComputerNameAndIP()
        Try

            ComputerName = System.Windows.Forms.SystemInformation.ComputerName
            Dim ipAddr() As System.Net.IPAddress = System.Net.Dns.GetHostAddresses(System.Net.Dns.GetHostName)

            If ipAddr.Length > 0 Then
                For intIP As Integer = 0 To ipAddr.Length - 1
                    ' Link-local, multicast and site-local IPv6 addresses are skipped. The
                    ' remaining ones are joined with ", ", so two kept addresses give "A, B".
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
            ' On failure both values are blanked, so no partial name or address list is left
            ' behind.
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

        ' A loginSys of 0 looks the user up by ID. Any other value looks them up by system number.
        If loginSys = 0 Then
            strSql = "EXEC eb_LoginIDCheck @UserID = " & o.DataAccess.DBIn(userID, False, False, False, False) & ", @UserPIN = '" & userPIN & "', @LoadContactInfo = '1'"
        Else
            strSql = "EXEC eb_LoginIDCheck @UserSys = " & loginSys & " , @UserPIN = '" & userPIN & "', @LoadContactInfo = '1'"
        End If

        strSql &= ", @IgnorePIN = 1"

        ' The intranet flag is fetched once and cached for later calls. If the lookup fails, it
        ' stays Nothing and the next step throws.
        If g_Intranet Is Nothing Then
            Dim tmp_ds As New DataSet
            tmp_ds = o.DataAccess.LoadSQLFromWeb_Async("Exec dbo.LoginCheck @UserName=" & o.DataAccess.DBIn(g_UserName, False, False, False, False) & ", @Password=" & o.DataAccess.DBIn(g_Password, False, False, False, False))

            If Not tmp_ds Is Nothing AndAlso tmp_ds.Tables.Count > 0 AndAlso tmp_ds.Tables(0).Rows.Count > 0 Then
                Try
                    g_Intranet = System.Convert.ToInt32(tmp_ds.Tables(0).Rows(0)("Intranet"))
                Catch ex As Exception
                    Log.WriteLine(ex)
                End Try
            End If
        End If

        If g_Intranet Is Nothing Then
            Throw New Exception("Invalid user credential, please adjust your settings first.")
        Else
            ' OrganizationSys is added when the intranet flag is 0, or when looking up by system
            ' number with no ID or PIN.
            If g_Intranet = 0 Then
                strSql &= ", @OrganizationSys = " & g_OrganizationSys
            ElseIf userID Is Nothing AndAlso loginSys > 0 AndAlso userPIN Is Nothing Then
                strSql &= ", @OrganizationSys = " & g_OrganizationSys
            End If
        End If

        CheckLogin = False

        Try
            ds = o.DataAccess.LoadSQLFromWeb_Async(strSql)
        Catch ex As Exception
            Log.WriteLine("Exception in LoadSqlFromWeb " + strSql)
            Log.WriteLine(ex)
            ' A failed web call is logged and denies the login rather than throwing.
            Return False
        End Try

        If ds Is Nothing OrElse ds.Tables.Count = 0 Then
            Return False
        Else
            ' In and out status numbers are taken from the first row only while they are still
            ' unset (zero or less).
            If g_lngInStatusSys <= 0 Then
                g_lngInStatusSys = o.DataAccess.DBOLong(ds.Tables(0).Rows(0)("InStatusSys"))
                g_lngOutStatusSys = o.DataAccess.DBOLong(ds.Tables(0).Rows(0)("OutStatusSys"))
            End If

            'populate the access level information
            Try
                ' An expired key shows a message and denies the login. Other exceptions from here
                ' propagate to the caller.
                ValidateKeyEx(ds)
            Catch ex As ExpiredException
                AdvMessageBox.Show(ex, "Error", AdvMessageBoxIcon.Error)
                Return False
            End Try

            Return True
        End If

    End Function

End Module
