''' <summary>
''' Holds one person's identity, organization, marquee settings and guest visit details as public
''' fields that callers set directly or fill through LoadFromDataSet. LoadFromDataSet reads only the
''' first row of the first table and copies each column it finds, so fields whose columns are absent
''' keep their earlier values. FullName builds a display name from FirstName and LastName, and
''' LoadFromDataSet copies it into GuestName, so the name columns must be read before the guest
''' block. The two location values are written to Main.o.CurrentUser rather than to the instance
''' being loaded.
''' </summary>
Public Class User
#Region " Declarations "
    Public ContactSys As Long
    Public FirstName As String
    Public Guest As Boolean
    Public GuestLogSys As Long
    Public GuestCompanySys As Long
    Public GuestCompany As String
    Public StatusLocationSys As Long
    Public StatusLocation As String
    Public GuestName As String
    Public GuestDOB As DateTime
    Public GuestSignedIn As Boolean
    Public GuestToSeeContactSys As Long
    Public GuestToSeeName As String
    Public GuestToSeeGroupSys As Long
    Public GuestToSeeGroupName As String
    Public GuestAddressCondensed As String
    Public GuestPreviousFiles As New Dictionary(Of Integer, DAEIOBoard.BasicData.BDFiles)
    Public GuestFiles As New Dictionary(Of Integer, DAEIOBoard.BasicData.BDFiles)
    Public GuestPreviousImages As New Dictionary(Of Integer, DAEIOBoard.BasicData.BDImage)
    Public GuestImages As New Dictionary(Of Integer, DAEIOBoard.BasicData.BDImage)
    Public IDCardParsedData As Sytaria.IDCheck.SytariaIDParser
    Public LastName As String
    Public LoggedIn As Boolean
    Public NotificationsDisabled As Boolean
    Public OrganizationLocationSys As Long
    Public OrganizationName As String
    Public OrganizationSys As Long
    Public ShowLocationWithStatus As Boolean
    Public ShowCustomerLocationWithStatus As Boolean
    Public ShowCustomerLocationInStatusComment As Boolean
    Public ShowLocationInStatusComment As Boolean
    Public ShowPatientsOnlyInStatusBoard As Boolean
    Public UserID As String
    Public UserPIN As String
    Public UserSys As Long
    Public lngSessionSys As Long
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
    Public DateUpdated As Date?
    Public Files As New Dictionary(Of Integer, DAEIOBoard.BasicData.BDFiles)
#End Region

#Region " Properties "
    Public ReadOnly Property FullName As String
        Get
            Dim str As String
            ' FirstName and LastName must both be set before this is read, because calling
            ' ToString on Nothing throws; for example "Ann" and "" join to "Ann " and trim to
            ' "Ann".
            str = Trim(FirstName.ToString + " " + LastName.ToString)
            ' Only guests fall back to "Guest"; a non-guest with no names gets an empty string.
            If Trim(str.ToString) = "" Then
                If Guest = True Then
                    str = "Guest"
                End If
            End If
            Return str
        End Get
    End Property
#End Region

#Region " Functions "
    ''' <summary>
    ''' Returns False for a null DataSet, one with no tables or one with no rows in the first table,
    ''' and also when any step throws, after logging the exception; otherwise returns True.
    ''' </summary>
    Public Function LoadFromDataSet(ByVal ds As DataSet) As Boolean
        Try

            If ds Is Nothing Then Return False
            If ds.Tables.Count = 0 Then Return False
            If ds.Tables(0).Rows.Count = 0 Then Return False

            ' Each copy is guarded by Columns.Contains, so a query that returns fewer columns
            ' leaves the matching fields untouched instead of failing.
            If ds.Tables(0).Columns.Contains("FirstName") Then FirstName = Main.o.DataAccess.DBOStr(ds.Tables(0).Rows(0).Item("FirstName"))
            If ds.Tables(0).Columns.Contains("LastName") Then LastName = Main.o.DataAccess.DBOStr(ds.Tables(0).Rows(0).Item("LastName"))
            If ds.Tables(0).Columns.Contains("UserID") Then UserID = Main.o.DataAccess.DBOStr(ds.Tables(0).Rows(0).Item("UserID"))
            If ds.Tables(0).Columns.Contains("UserPIN") Then UserPIN = Main.o.DataAccess.DBOStr(ds.Tables(0).Rows(0).Item("UserPIN"))
            If ds.Tables(0).Columns.Contains("UserSys") Then UserSys = Main.o.DataAccess.DBOLong(ds.Tables(0).Rows(0).Item("UserSys"))
            If ds.Tables(0).Columns.Contains("ContactSys") Then ContactSys = Main.o.DataAccess.DBOLong(ds.Tables(0).Rows(0).Item("ContactSys"))
            If ds.Tables(0).Columns.Contains("OrganizationSys") Then OrganizationSys = Main.o.DataAccess.DBOLong(ds.Tables(0).Rows(0).Item("OrganizationSys"))
            ' The source column is named OrgName, not OrganizationName.
            If ds.Tables(0).Columns.Contains("OrgName") Then OrganizationName = Main.o.DataAccess.DBOStr(ds.Tables(0).Rows(0).Item("OrgName"))
            If ds.Tables(0).Columns.Contains("OrganizationLocationSys") Then OrganizationLocationSys = Main.o.DataAccess.DBOLong(ds.Tables(0).Rows(0).Item("OrganizationLocationSys"))
            If ds.Tables(0).Columns.Contains("MarqueeText") Then MarqueeText = Main.o.DataAccess.DBOStr(ds.Tables(0).Rows(0).Item("MarqueeText"))
            If ds.Tables(0).Columns.Contains("MarqueeFontSize") Then MarqueeFontSize = Main.o.DataAccess.DBOLong(ds.Tables(0).Rows(0).Item("MarqueeFontSize"))
            If ds.Tables(0).Columns.Contains("MarqueeFontColorCode") Then MarqueeFontColorCode = Main.o.DataAccess.DBOStr(ds.Tables(0).Rows(0).Item("MarqueeFontColorCode"))
            If ds.Tables(0).Columns.Contains("MarqueeScrolling") Then MarqueeScrolling = Main.o.DataAccess.DBOBoolean(ds.Tables(0).Rows(0).Item("MarqueeScrolling"))
            If ds.Tables(0).Columns.Contains("MarqueeScrollRate") Then MarqueeScrollRate = Main.o.DataAccess.DBOLong(ds.Tables(0).Rows(0).Item("MarqueeScrollRate"))
            If ds.Tables(0).Columns.Contains("NotificationsDisabled") Then NotificationsDisabled = Main.o.DataAccess.DBOBoolean(ds.Tables(0).Rows(0).Item("NotificationsDisabled"))
            ' Inside the guest branch, CompanyName, AccountSys, ToSeeContactSys, ToSeeName and
            ' GuestSignedIn are read without column checks, so a guest row lacking any of them
            ' throws and the method returns False.
            If ds.Tables(0).Columns.Contains("Guest") Then
                Guest = Main.o.DataAccess.DBOBoolean(ds.Tables(0).Rows(0).Item("Guest"))
                If Guest Then
                    GuestCompany = Main.o.DataAccess.DBOStr(ds.Tables(0).Rows(0).Item("CompanyName"))
                    GuestCompanySys = Main.o.DataAccess.DBOLong(ds.Tables(0).Rows(0).Item("AccountSys"))
                    ' GuestName is a copy of FullName taken at this moment and does not track
                    ' later name changes; a guest row with blank names stores "Guest".
                    GuestName = FullName
                    GuestToSeeContactSys = Main.o.DataAccess.DBOLong(ds.Tables(0).Rows(0).Item("ToSeeContactSys"))
                    GuestToSeeName = Main.o.DataAccess.DBOStr(ds.Tables(0).Rows(0).Item("ToSeeName"))
                    GuestSignedIn = Main.o.DataAccess.DBOBoolean(ds.Tables(0).Rows(0).Item("GuestSignedIn"))
                End If
            End If

            ' These two lines test columns through CheckColumnExistsInDataSet and assign to
            ' Main.o.CurrentUser, so loading any User also changes the current user's status
            ' location.
            If Main.o.DataAccess.CheckColumnExistsInDataSet(ds, "LocationSys") Then Main.o.CurrentUser.StatusLocationSys = Main.o.DataAccess.DBOLong(ds.Tables(0).Rows(0).Item("LocationSys"))
            If Main.o.DataAccess.CheckColumnExistsInDataSet(ds, "LocationName") Then Main.o.CurrentUser.StatusLocation = Main.o.DataAccess.DBOStr(ds.Tables(0).Rows(0).Item("LocationName"))
            ' A DBNull cell takes the 0 branch and ends up as False; because IIf evaluates both
            ' branches, DBOBoolean is still called on the null value.
            If ds.Tables(0).Columns.Contains("ShowLocationWithStatus") Then ShowLocationWithStatus = IIf(IsDBNull(ds.Tables(0).Rows(0).Item("ShowLocationWithStatus")), 0, Main.o.DataAccess.DBOBoolean(ds.Tables(0).Rows(0).Item("ShowLocationWithStatus")))
            If ds.Tables(0).Columns.Contains("ShowLocationInStatusComment") Then ShowLocationInStatusComment = IIf(IsDBNull(ds.Tables(0).Rows(0).Item("ShowLocationInStatusComment")), 0, Main.o.DataAccess.DBOBoolean(ds.Tables(0).Rows(0).Item("ShowLocationInStatusComment")))
            If ds.Tables(0).Columns.Contains("ShowCustomerLocationWithStatus") Then ShowCustomerLocationWithStatus = IIf(IsDBNull(ds.Tables(0).Rows(0).Item("ShowCustomerLocationWithStatus")), 0, Main.o.DataAccess.DBOBoolean(ds.Tables(0).Rows(0).Item("ShowCustomerLocationWithStatus")))
            If ds.Tables(0).Columns.Contains("ShowCustomerLocationInStatusComment") Then ShowCustomerLocationInStatusComment = IIf(IsDBNull(ds.Tables(0).Rows(0).Item("ShowCustomerLocationInStatusComment")), 0, Main.o.DataAccess.DBOBoolean(ds.Tables(0).Rows(0).Item("ShowCustomerLocationInStatusComment")))
            Return True
        Catch ex As Exception
            ' Fields assigned before the exception keep their new values, so a False result can
            ' leave the object partly loaded.
            Main.Log.WriteLine(ex)
            Return False
        End Try
    End Function
#End Region
End Class
