' Holds the details of one person using the application, whether staff or guest: identity,
' organization, current status, marquee display settings, guest visit data, and attached files and
' images. LoadFromDataSet fills most fields from the first row of the first table in a DataSet,
' copying only the columns present, so fields without a matching column keep earlier values. Guest
' visit columns are read only after the Guest column comes back true, and the guest name is built
' from names loaded earlier in the same call. Status location columns are written to
' Main.o.CurrentUser, shared state outside this instance.
Imports DAEIOBoard.BasicData

Public Class User
    Public ContactSys As Long
    Public StatusSys As Integer
    Public FirstName As String
    Public Guest As Boolean

    Public GuestLogSys As Long
    Public GuestCompanySys As Long
    Public GuestCompany As String
    Public StatusLocationSys As Long
    Public StatusLocation As String
    Public GuestName As String
    Public GuestDOB As Date
    Public GuestGovernmentID As String

    Public GuestSignedIn As Boolean
    ''' <summary>
    ''' ContactSys of the person that the guest is here to see
    ''' </summary>
    Public GuestToSeeContactSys As Long
    Public GuestToSeeName As String
    Public GuestToSeeGroupSys As Long
    Public GuestToSeeGroupName As String

    Public GuestAddressCondensed As String

    ''' <summary>
    ''' These four dictionaries are created empty with every instance, so entries can be added at
    ''' once, while Files below starts as Nothing.
    ''' </summary>
    Public GuestPreviousFiles As New Dictionary(Of Integer, BDFiles)

    Public GuestFiles As New Dictionary(Of Integer, BDFiles)

    Public GuestPreviousImages As New Dictionary(Of Integer, BDImage)

    Public GuestImages As New Dictionary(Of Integer, BDImage)

    Public IDCardParsedData As Sytaria.IDCheck.SytariaIDParser

    Public GemaltoDataSent As KioskGemalto.DataSendEventArgs

    ''' <summary>
    ''' The full name of the logged in user
    ''' </summary>
    Public ReadOnly Property FullName() As String
        Get
            Dim s As String

            ' Both FirstName and LastName must be non-Nothing, since each is read through
            ' ToString; Trim drops the joining space, so "Ann" with an empty last name gives
            ' "Ann".
            s = Trim(Me.FirstName.ToString & " " & Me.LastName.ToString)
            ' An empty or all-space result becomes "Guest" only for guests; a non-guest with no
            ' names gets an empty string.
            If Trim(s) = "" And Me.Guest = True Then
                s = "Guest"
            End If
            Return s
        End Get
    End Property

    Public LastName As String
    Public LoggedIn As Boolean
    Public NotificationsDisabled As Boolean
    Public OrganizationLocationSys As Long
    Public OrganizationName As String
    Public OrganizationSys As Long
    Public ShowCustomerLocationInStatusComment As Boolean
    Public ShowCustomerLocationWithStatus As Boolean
    Public ShowLocationInStatusComment As Boolean
    Public ShowLocationWithStatus As Boolean
    Public ShowPatientsOnlyInStatusBoard As Boolean
    Public UserID As String
    Public UserPIN As String
    Public UserSys As Long
    Public lngSessionSys As Long

    ' User Type (2=Guest; 3=Patient; else Normal Contact)
    Public UserTypeSys As Long

    Public MarqueeText As String
    Public MarqueeFontSize As Integer
    Public MarqueeFontColorCode As String
    Public MarqueeScrolling As Boolean
    Public MarqueeScrollRate As Integer

    Public ContactStatus As DataTable
    Public ContactNotesUnread As DataTable
    Public EmployeeDetail As DataTable
    Public UnreadNotesChecked As Boolean
    Public StatusName As String
    Public LastComment As String
    ''' <summary>
    ''' Nullable, so it can hold Nothing when no update date is known.
    ''' </summary>
    Public DateUpdated As Date?
    Public Files As Dictionary(Of Integer, BDFiles)
    Public IsWatchlist As Integer

    Public IsPreRegistration As Boolean
    Public PreRegistrationStartDate As DateTime
    Public PreRegistrationEndDate As DateTime
    Public GroupSysList As String

    ''' <summary>
    ''' Returns True after reading the row, and False when the DataSet is Nothing, has no tables or
    ''' no rows, or when any read throws; on a throw, fields set before it keep their new values.
    ''' </summary>
    Public Function LoadFromDataSet(ds As DataSet) As Boolean
        Try
            ' Only row 0 of table 0 is read; any further rows or tables are ignored.
            If ds Is Nothing OrElse ds.Tables.Count = 0 OrElse ds.Tables(0).Rows.Count = 0 Then Return False

            ' Each column is checked first, so a result set lacking it leaves the field unchanged
            ' instead of throwing; OrgName fills OrganizationName.
            If ds.Tables(0).Columns.Contains("FirstName") Then FirstName = o.DataAccess.DBOStr(ds.Tables(0).Rows(0)("FirstName"))
            If ds.Tables(0).Columns.Contains("LastName") Then LastName = o.DataAccess.DBOStr(ds.Tables(0).Rows(0)("LastName"))
            If ds.Tables(0).Columns.Contains("UserID") Then UserID = o.DataAccess.DBOStr(ds.Tables(0).Rows(0)("UserID"))
            If ds.Tables(0).Columns.Contains("UserPIN") Then UserPIN = o.DataAccess.DBOStr(ds.Tables(0).Rows(0)("UserPIN"))
            If ds.Tables(0).Columns.Contains("UserSys") Then UserSys = o.DataAccess.DBOLong(ds.Tables(0).Rows(0)("UserSys"))
            If ds.Tables(0).Columns.Contains("ContactSys") Then ContactSys = o.DataAccess.DBOLong(ds.Tables(0).Rows(0)("ContactSys"))
            If ds.Tables(0).Columns.Contains("StatusSys") Then StatusSys = o.DataAccess.DBOLong(ds.Tables(0).Rows(0)("StatusSys"))
            If ds.Tables(0).Columns.Contains("IsPreRegistration") Then IsPreRegistration = o.DataAccess.DBOBoolean(ds.Tables(0).Rows(0)("IsPreRegistration"))
            If ds.Tables(0).Columns.Contains("OrganizationSys") Then OrganizationSys = o.DataAccess.DBOLong(ds.Tables(0).Rows(0)("OrganizationSys"))
            If ds.Tables(0).Columns.Contains("OrgName") Then OrganizationName = o.DataAccess.DBOStr(ds.Tables(0).Rows(0)("OrgName"))
            If ds.Tables(0).Columns.Contains("OrganizationLocationSys") Then OrganizationLocationSys = o.DataAccess.DBOLong(ds.Tables(0).Rows(0)("OrganizationLocationSys"))
            If ds.Tables(0).Columns.Contains("MarqueeText") Then MarqueeText = o.DataAccess.DBOStr(ds.Tables(0).Rows(0)("MarqueeText"))
            If ds.Tables(0).Columns.Contains("MarqueeFontSize") Then MarqueeFontSize = o.DataAccess.DBOLong(ds.Tables(0).Rows(0)("MarqueeFontSize"))
            If ds.Tables(0).Columns.Contains("MarqueeFontColorCode") Then MarqueeFontColorCode = o.DataAccess.DBOStr(ds.Tables(0).Rows(0)("MarqueeFontColorCode"))
            If ds.Tables(0).Columns.Contains("MarqueeScrolling") Then MarqueeScrolling = o.DataAccess.DBOBoolean(ds.Tables(0).Rows(0)("MarqueeScrolling"))
            If ds.Tables(0).Columns.Contains("MarqueeScrollRate") Then MarqueeScrollRate = o.DataAccess.DBOLong(ds.Tables(0).Rows(0)("MarqueeScrollRate"))
            If ds.Tables(0).Columns.Contains("NotificationsDisabled") Then NotificationsDisabled = o.DataAccess.DBOBoolean(ds.Tables(0).Rows(0)("NotificationsDisabled"))

            ' Guest is read first, and the guest-only columns are fetched only when it is true.
            If ds.Tables(0).Columns.Contains("Guest") Then
                Guest = o.DataAccess.DBOBoolean(ds.Tables(0).Rows(0)("Guest"))

                If Guest = True Then
                    ' Unlike the surrounding reads, CompanyName, AccountSys, ToSeeContactSys,
                    ' ToSeeName and GuestSignedIn are not checked, so a guest row lacking any of
                    ' them throws and the function returns False.
                    GuestCompany = o.DataAccess.DBOStr(ds.Tables(0).Rows(0)("CompanyName"))
                    GuestCompanySys = o.DataAccess.DBOLong(ds.Tables(0).Rows(0)("AccountSys"))
                    ' FullName uses the FirstName and LastName loaded above in this call, so this
                    ' must stay after those reads; with both empty it yields "Guest".
                    GuestName = FullName
                    GuestToSeeContactSys = o.DataAccess.DBOLong(ds.Tables(0).Rows(0)("ToSeeContactSys"))
                    GuestToSeeName = o.DataAccess.DBOStr(ds.Tables(0).Rows(0)("ToSeeName"))
                    ' The group columns are checked, so a guest row may omit them and the earlier
                    ' group values remain.
                    If ds.Tables(0).Columns.Contains("ToSeeGroupSys") Then GuestToSeeGroupSys = o.DataAccess.DBOLong(ds.Tables(0).Rows(0)("ToSeeGroupSys"))
                    If ds.Tables(0).Columns.Contains("ToSeeGroupName") Then GuestToSeeGroupName = o.DataAccess.DBOStr(ds.Tables(0).Rows(0)("ToSeeGroupName"))
                    GuestSignedIn = o.DataAccess.DBOBoolean(ds.Tables(0).Rows(0)("GuestSignedIn"))
                End If
            End If

            ' These use CheckColumnExistsInDataSet instead of Columns.Contains and write to
            ' Main.o.CurrentUser, so the loaded location lands on that shared object even when
            ' this instance is another User.
            If o.DataAccess.CheckColumnExistsInDataSet(ds, "LocationSys") Then Main.o.CurrentUser.StatusLocationSys = o.DataAccess.DBOLong(ds.Tables(0).Rows(0)("LocationSys"))
            If o.DataAccess.CheckColumnExistsInDataSet(ds, "LocationName") Then Main.o.CurrentUser.StatusLocation = o.DataAccess.DBOStr(ds.Tables(0).Rows(0)("LocationName"))

            ' A DBNull value takes the 0 branch and is stored as False; otherwise the converted
            ' value is used.
            If ds.Tables(0).Columns.Contains("ShowLocationWithStatus") Then ShowLocationWithStatus = IIf(IsDBNull(ds.Tables(0).Rows(0)("ShowLocationWithStatus")), 0, o.DataAccess.DBOBoolean(ds.Tables(0).Rows(0)("ShowLocationWithStatus")))
            If ds.Tables(0).Columns.Contains("ShowLocationInStatusComment") Then ShowLocationInStatusComment = IIf(IsDBNull(ds.Tables(0).Rows(0)("ShowLocationInStatusComment")), 0, o.DataAccess.DBOBoolean(ds.Tables(0).Rows(0)("ShowLocationInStatusComment")))
            If ds.Tables(0).Columns.Contains("ShowCustomerLocationWithStatus") Then ShowCustomerLocationWithStatus = IIf(IsDBNull(ds.Tables(0).Rows(0)("ShowCustomerLocationWithStatus")), 0, o.DataAccess.DBOBoolean(ds.Tables(0).Rows(0)("ShowCustomerLocationWithStatus")))
            If ds.Tables(0).Columns.Contains("ShowCustomerLocationInStatusComment") Then ShowCustomerLocationInStatusComment = IIf(IsDBNull(ds.Tables(0).Rows(0)("ShowCustomerLocationInStatusComment")), 0, o.DataAccess.DBOBoolean(ds.Tables(0).Rows(0)("ShowCustomerLocationInStatusComment")))
            If ds.Tables(0).Columns.Contains("IsWatchlist") Then IsWatchlist = o.DataAccess.DBOLong(ds.Tables(0).Rows(0)("IsWatchlist"))

            Return True
        Catch ex As Exception
            ' The exception is logged and swallowed, so callers see only the False result.
            Log.WriteLine(ex)
            Return False
        End Try
    End Function

    Public AnsweredTemperature As Boolean
    ''' <summary>
    ''' Scanned Temperature Info from Temperature Station Line
    ''' </summary>
    Public ScannedTemperatureInfo As TemperatureServiceHost.TempDataReceivedEventArgs
    Public PreviousStatusSys As Integer
    Public UserIdChanged As Boolean
    Public StatusHistorySys As Integer
    Public StatusReturningDate As String
    Public StatusReturningTime As String
    Public StatusComment As String
    Public StatusintNotificationsDisabled As Integer
    Public StatuslngLocationSys As Long
    Public StatuslngAccountSys As Long


    ''' <summary>
    ''' Starts as STRANGERID for every new instance rather than Nothing.
    ''' </summary>
    Public BiometricID As String = STRANGERID
    Public BiometricSys As Integer

End Class
