Imports System.Data.SqlClient
Imports System.Text
Imports DAEIOBoard.BasicData
Imports DAEIOBoard
Imports HelperLibrary

Public Class DataAccess
    ''' <summary>
    ''' Cleared when each LoadSQLFromWeb or LoadSQLFromWeb_Async call starts and set to the caught
    ''' exception on failure. Both loads then return an empty DataSet, so this field is what tells a
    ''' failure apart from an empty result.
    ''' </summary>
    Public exFromLoadSQL As Exception = Nothing

    ''' <summary>
    ''' Changes the shared g_strEIOBoardServer to end with "/". An empty server name leaves the
    ''' service address unchanged, and errors are only logged.
    ''' </summary>
    Public Sub SetWebServiceURL()
        Try
            If g_strEIOBoardServer = "" Then Exit Sub
            If Not g_strEIOBoardServer.EndsWith("/") Then g_strEIOBoardServer &= "/"

            ' The path already holds "webservice/service.asmx", so FormatServerAddress only adds a
            ' missing scheme and skips the hosted-server insert.
            daBoard.SetWebServiceURL(FormatServerAddress(g_strEIOBoardServer & "webservice/service.asmx"))
        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub

    Public Function FormatServerAddress(ByVal strServer As String) As Object
        Try

            If Trim(strServer) = "" OrElse strServer Is Nothing Then Return ""

            ' InStr is 1-based and returns 0 when absent, so "<> 1" means neither scheme starts
            ' the text; LCase makes the check case-insensitive.
            If InStr(LCase(strServer), "http://") <> 1 AndAlso InStr(LCase(strServer), "https://") <> 1 Then
                strServer = "http://" & strServer
            End If

            ' A URL already pointing at the service endpoint only gets its scheme added.
            If Not strServer.Contains("webservice/service.asmx") Then
                If Not strServer.EndsWith("/") Then strServer &= "/"

                'Insert the "eioboard/" for the hosted server
                If LCase(strServer).Contains("hostedboard.example") AndAlso Not LCase(strServer).Contains("hostedboard.example/eioboard/") Then
                    Dim i As Object
                    i = InStr(LCase(strServer), ".example/")
                    strServer = strServer.Insert(i + 8, "eioboard/")
                End If
            End If
            Return strServer
        Catch ex As Exception
            FormatServerAddress = ""
            Log.WriteLine(ex)
        End Try
    End Function

    ''' <summary>
    ''' Synchronous load that never throws. On failure the caller gets the initial empty DataSet
    ''' with no tables.
    ''' </summary>
    Public Function LoadSQLFromWeb(ByVal strSQL As String) As DataSet
        Dim rs As New DataSet
        Try
            exFromLoadSQL = Nothing
            rs = daBoard.WS.OldLoadSQLFromWeb(strSQL)

        Catch ex As Exception
            Log.WriteLine("Error in LoadSQLFromWeb. strSQL: ")
            Log.WriteLine(strSQL)
            Log.WriteLine(ex)
            exFromLoadSQL = ex
        End Try
        Return rs
    End Function

    ''' <summary>
    ''' On failure it logs the SQL and call stack, shows a blocking error dialog and returns False.
    ''' </summary>
    Public Function ExecuteSQLFromWeb(ByVal strSQL As String) As Boolean
        Try
            Return daBoard.WS.ExecuteSQLFromWeb(strSQL)
        Catch ex As Exception
            Log.WriteLine("Error in ExecuteSQLFromWeb. strSQL: ")
            Log.WriteLine(strSQL)
            Log.WriteLine(Environment.StackTrace)
            AdvMessageBox.Show(ex, "Connection Error", AdvMessageBoxIcon.Error)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Same contract as LoadSQLFromWeb, but it goes through daBoard's asynchronous wrapper, bounded
    ''' by g_LoadAsyncTimeout.
    ''' </summary>
    Public Function LoadSQLFromWeb_Async(ByVal strSQL As String) As DataSet
        Dim rs As New DataSet
        Try
            exFromLoadSQL = Nothing
            rs = daBoard.LoadSQLFromWeb_Async(strSQL, g_LoadAsyncTimeout)

        Catch ex As Exception
            Log.WriteLine("Error in LoadSQLFromWeb_Async. strSQL: ")
            Log.WriteLine(strSQL)
            Log.WriteLine(ex)
            exFromLoadSQL = ex
        End Try
        Return rs
    End Function

    ''' <summary>
    ''' Like ExecuteSQLFromWeb but through the timed wrapper; on failure it only logs, with no
    ''' dialog.
    ''' </summary>
    Public Function ExecuteSQLFromWeb_Async(ByVal strSQL As String) As Boolean
        Try
            Return daBoard.ExecuteSQLFromWeb_Async(strSQL, g_LoadAsyncTimeout)
        Catch ex As Exception
            Log.WriteLine("Error in ExecuteSQLFromWeb_Async. strSQL: ")
            Log.WriteLine(strSQL)
            Log.WriteLine(Environment.StackTrace)
            Log.WriteLine(ex)


            Return False
        End Try
    End Function

    ''' <summary>
    ''' Makes a quoted SQL string literal. The value is trimmed, its quotes are doubled, then "%"
    ''' wildcards go inside the quotes, so "O'Brien" with blnWildCard gives 'O''Brien%'. Blank input
    ''' gives '', or NULL with NullsOK; "null" in any case gives unquoted NULL.
    ''' </summary>
    Public Function DBIn(ByVal strValue As String _
        , Optional ByVal NullsOK As Boolean = False _
        , Optional ByVal blnWildCard As Boolean = False _
        , Optional ByVal blnFrontWildCard As Boolean = False _
        , Optional ByVal blnDontTrim As Boolean = False) As String

        strValue = Trim(strValue)

        If strValue = "" Then
            DBIn = IIf(NullsOK, "NULL", "''")
        ElseIf LCase(strValue) = "null" Then
            DBIn = "NULL"
        Else
            strValue = Replace(strValue, "'", "''")
            If blnFrontWildCard Then strValue = "%" & strValue
            If blnWildCard Then strValue = strValue & "%"
            strValue = "'" & strValue & "'"
            DBIn = strValue
        End If
    End Function

    ''' <summary>
    ''' Makes an unquoted SQL number. "True" and "False" become 1 and 0, and commas are dropped. Val
    ''' then keeps the leading numeric part, so "1,234" gives 1234 and "abc" gives 0.
    ''' </summary>
    Public Function DBInNum(ByVal numValue As String, Optional ByVal NullsOK As Boolean = False) As String
        'If this is boolean type, exchange with bit values
        If numValue = "True" Then
            numValue = 1
        ElseIf numValue = "False" Then
            numValue = 0
        End If

        'Strip off bogus formatting characters
        numValue = Replace(numValue, ",", "")

        numValue = Val(numValue)

        ' -999999 is read as NULL. Zero becomes NULL only when NullsOK is set.
        If numValue = "-999999" OrElse numValue = "" OrElse (numValue = "0" AndAlso NullsOK <> False) Then DBInNum = "NULL" Else DBInNum = numValue
    End Function

    ''' <summary>
    ''' DBNull gives 0 and the exact lowercase "true" gives 1. Anything else goes through Val, so
    ''' "42abc" gives 42.
    ''' </summary>
    Public Function DBOLong(ByVal vntValue As Object) As Long
        If IsDBNull(vntValue) Then
            DBOLong = 0
        ElseIf CStr(vntValue) = "true" Then
            DBOLong = 1
        Else
            DBOLong = Val(vntValue)
        End If
    End Function

    Public Function DBOStr(ByVal vntValue As Object) As String
        If IsDBNull(vntValue) Then
            DBOStr = ""
        Else
            DBOStr = Trim(vntValue)
        End If
    End Function

    ''' <summary>
    ''' Builds a quoted 'yyyyMMdd HH:mm:ss' literal on a 24-hour clock. Each time part below 10 gets
    ''' a leading zero, so hour 9, minute 7 and second 3 give 09:07:03.
    ''' </summary>
    Public Function DBInDate(ByVal dateVal As Date) As String
        Dim strDate As String = ""

        ' format the hour correctly
        Dim hour As String
        hour = IIf(Len(dateVal.Hour.ToString()) = 1, "0",
        "") & dateVal.Hour

        ' format the minute correctly
        Dim minute As String
        minute = IIf(Len(dateVal.Minute.ToString()) = 1, "0",
        "") & dateVal.Minute

        ' format the second correctly
        Dim second As String
        second = IIf(Len(dateVal.Second.ToString()) = 1, "0",
        "") & dateVal.Second

        strDate = String.Format("{0} {1}:{2}:{3}", GetIsoDate(dateVal), hour, minute, second)

        strDate = Trim(strDate)
        strDate = Replace(strDate, "'", "''")
        strDate = "'" & strDate & "'"
        Return strDate
    End Function

    ''' <summary>
    ''' Day and month are padded to two digits; the year gets a leading zero only when it has
    ''' exactly two digits.
    ''' </summary>
    Public Function GetIsoDate(ByVal sDate As Date) As String
        Dim sDay As String = sDate.Day
        Dim sMonth As String = sDate.Month
        Dim sYear As String = sDate.Year

        If (Len(sDay) = 1) Then sDay = String.Format("0{0}", sDay)
        If (Len(sMonth) = 1) Then sMonth = String.Format("0{0}", sMonth)
        If (Len(sYear) = 2) Then sYear = String.Format("0{0}", sYear)

        Return sYear & sMonth & sDay
    End Function

   
    ''' <summary>
    ''' Creates a session for o.CurrentUser by calling SetSession with a NULL id. Product, computer
    ''' name and IP are quoted by DBIn, while UserSys is appended unquoted.
    ''' </summary>
    Public Sub SetLogginSession()
        Try
            Log.WriteLine("BEGIN SetLogginSession")

            Dim sbSQL As New StringBuilder
            sbSQL.Append("EXECUTE SetSession ")
            sbSQL.Append("@SessionSys = NULL,")
            sbSQL.Append("@UserSys = ")
            sbSQL.Append(o.CurrentUser.UserSys)
            sbSQL.Append(",@SessionDetails = ")
            sbSQL.Append(o.DataAccess.DBIn(Globals.ProductName & " " & Globals.Version))
            sbSQL.Append(",@ComputerName = ")
            sbSQL.Append(o.DataAccess.DBIn(ComputerName))
            sbSQL.Append(",@IPAddress = ")
            sbSQL.Append(o.DataAccess.DBIn(IPAddress))
            Log.WriteLine("[Query]: " & sbSQL.ToString)
            Dim rstemp As DataSet = LoadSQLFromWeb(sbSQL.ToString)

            sbSQL.Remove(0, sbSQL.Length)

            If Not rstemp Is Nothing AndAlso rstemp.Tables.Count > 0 Then
                ' Only a single-row result is used. A failed load returns no tables, and zero or
                ' several rows leave lngSessionSys unchanged.
                If rstemp.Tables(0).Rows.Count = 1 Then
                    o.CurrentUser.lngSessionSys = rstemp.Tables(0).Rows(0)("SessionSys")
                End If
            End If

        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
        Log.WriteLine("END SetLogginSession")
    End Sub

    ''' <summary>
    ''' Same call for any user, but the new session id is returned rather than stored; it is 0 if no
    ''' single row comes back.
    ''' </summary>
    Public Function SetLoginSession(userSys As Long) As Long
        Dim lngSession As Long = 0
        Try
            Log.WriteLine("BEGIN SetLogginSession")

            Dim sbSQL As New StringBuilder
            sbSQL.Append("EXECUTE SetSession ")
            sbSQL.Append("@SessionSys = NULL,")
            sbSQL.Append("@UserSys = ")
            sbSQL.Append(userSys)
            sbSQL.Append(",@SessionDetails = ")
            sbSQL.Append(o.DataAccess.DBIn(Globals.ProductName & " " & Globals.Version))
            sbSQL.Append(",@ComputerName = ")
            sbSQL.Append(o.DataAccess.DBIn(ComputerName))
            sbSQL.Append(",@IPAddress = ")
            sbSQL.Append(o.DataAccess.DBIn(IPAddress))
            Log.WriteLine("[Query]: " & sbSQL.ToString)
            Dim rstemp As DataSet = LoadSQLFromWeb(sbSQL.ToString)

            sbSQL.Remove(0, sbSQL.Length)

            If Not rstemp Is Nothing AndAlso rstemp.Tables.Count > 0 Then
                If rstemp.Tables(0).Rows.Count = 1 Then
                    lngSession = rstemp.Tables(0).Rows(0)("SessionSys")
                End If
            End If

        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
        Log.WriteLine("END SetLogginSession")
        Return lngSession
    End Function

    ''' <summary>
    ''' Uploads cached status updates under the admin credentials held in g_UserName and g_Password.
    ''' Returns True only if the last attempt succeeded; every exception, including bad credentials,
    ''' is logged and gives False.
    ''' </summary>
    Public Function UploadOfflineStatusUpdates() As Boolean
        Dim b As Boolean = False
        Try
            ' Runs only when no interruption is flagged and CheckNetwork_Async returns Nothing.
            If Not g_ConnectionInteruption AndAlso daBoard.CheckNetwork_Async(g_LoadAsyncTimeout) Is Nothing Then
                ' The cached admin user is reused while its name and password match the globals,
                ' ignoring case. Otherwise LoginCheck runs again and its first row, if any, is
                ' kept.
                If g_adminUser Is Nothing OrElse Not String.Equals(g_adminUser.UserName, g_UserName, StringComparison.InvariantCultureIgnoreCase) OrElse
                Not String.Equals(g_adminUser.Password, g_Password, StringComparison.InvariantCultureIgnoreCase) Then
                    g_adminUser = daBoard.LoginCheck(g_UserName, g_Password, 0).ToList(Of BDLoginCheck)().FirstOrDefault()
                End If
                If g_adminUser Is Nothing Then Throw New Exception("Invalid username and password, please check your admin's credentials.")
                If CheckLogin(g_adminUser.UserSys) Then
                    ' The upload gets its own session, which is closed after the loop.
                    Dim sessionSys As Long = SetLoginSession(g_adminUser.UserSys)
                    Dim retry As Object = True
                    While retry
                        retry = False
                        Dim result As CacheOperationResult = daBoard.UpdateStatusInDatabase(g_adminUser.UserSys, sessionSys, True)

                        If result.Error IsNot Nothing Then
                            Log.WriteLine(result.Error)
                            For Each line As String In result.Lines
                                Log.WriteLine(line)
                            Next
                            AdvMessageBox.Show(result.Error, "Error while updating status from cache", AdvMessageBoxIcon.Error)

                            'NOTE: If action failed because of internet connection interuption, ask to Retry the process after some interval.
                            If MessageBox.Show("Would you like to Retry uploading status updates from the cache?", "Retry?", MessageBoxButtons.RetryCancel) = DialogResult.Retry Then
                                retry = True
                                System.Threading.Thread.Sleep(100)
                            Else
                                daBoard.ClearCache(DSName.All)
                            End If
                        End If
                        ' Overwritten on each pass, so the last attempt decides the result.
                        b = result.Success
                    End While

                    SetLogoffSession(sessionSys)
                End If


            End If
        Catch ex As Exception
            Log.WriteLine(ex)
        End Try

        Return b
    End Function

    ''' <summary>
    ''' Same as SetLogginSession but through LoadSQLFromWeb_Async and its timeout.
    ''' </summary>
    Public Sub SetLogginSession_Async()
        Try
            Log.WriteLine("BEGIN SetLogginSession")

            Dim sbSQL As New StringBuilder
            sbSQL.Append("EXECUTE SetSession ")
            sbSQL.Append("@SessionSys = NULL,")
            sbSQL.Append("@UserSys = ")
            sbSQL.Append(o.CurrentUser.UserSys)
            sbSQL.Append(",@SessionDetails = ")
            sbSQL.Append(o.DataAccess.DBIn(Globals.ProductName & " " & Globals.Version))
            sbSQL.Append(",@ComputerName = ")
            sbSQL.Append(o.DataAccess.DBIn(ComputerName))
            sbSQL.Append(",@IPAddress = ")
            sbSQL.Append(o.DataAccess.DBIn(IPAddress))
            Log.WriteLine("[Query]: " & sbSQL.ToString)
            Dim rstemp As DataSet = LoadSQLFromWeb_Async(sbSQL.ToString)

            sbSQL.Remove(0, sbSQL.Length)

            If Not rstemp Is Nothing AndAlso rstemp.Tables.Count > 0 Then
                If rstemp.Tables(0).Rows.Count = 1 Then
                    o.CurrentUser.lngSessionSys = rstemp.Tables(0).Rows(0)("SessionSys")
                End If
            End If

        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
        Log.WriteLine("END SetLogginSession")
    End Sub

    Public Sub SetLogoffSession()
        SetLogoffSession(o.CurrentUser.lngSessionSys)
    End Sub
    Public Sub SetLogoffSession(ByVal lngSessionSys As Long)
        ' An id of 0 or less means no session exists; nothing is sent while an interruption is
        ' flagged.
        If lngSessionSys <= 0 OrElse g_ConnectionInteruption Then Exit Sub

        Try

            Dim sbSQL As New StringBuilder
            sbSQL.Append("EXECUTE SetSession ")
            sbSQL.Append("@SessionSys = ")
            ' Passes only @SessionSys, quoted by DBIn, so 42 is sent as '42'. ExecuteSQLFromWeb
            ' already reports failures, and its result is ignored.
            sbSQL.Append(o.DataAccess.DBIn(lngSessionSys))
            ExecuteSQLFromWeb(sbSQL.ToString)

        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub

    ''' <summary>
    ''' True for "true" in any case or anything Val reads as 1. DBNull becomes "", which Val reads
    ''' as 0, so it gives False.
    ''' </summary>
    Public Function DBOBoolean(ByVal vntValue As Object) As Boolean
        If UCase(vntValue.ToString()) = "TRUE" OrElse Val(vntValue) = 1 Then
            DBOBoolean = True
        Else
            DBOBoolean = False
        End If
    End Function

    ''' <summary>
    ''' Looks only at the first table. It needs that table to have the column and at least one row,
    ''' and a Nothing DataSet gives False.
    ''' </summary>
    Public Function CheckColumnExistsInDataSet(ByRef rsTemp As DataSet, ByVal ColumnName As String) As Boolean
        CheckColumnExistsInDataSet = (Not rsTemp Is Nothing AndAlso rsTemp.Tables.Count > 0 AndAlso rsTemp.Tables(0).Columns.Contains(ColumnName) AndAlso rsTemp.Tables(0).Rows.Count > 0)
    End Function

End Class
