Imports DAEIOBoard.BasicData
Imports CefSharp
Imports System.IO
Imports CefSharp.WinForms
Imports HelperLibrary
Imports DAEIOBoard.DABoard
Imports HelperLibrary.ExtendableHTMLGrid
Imports HelperLibrary.Utility
''' <summary>
''' Shows a full-screen kiosk status board as HTML inside an embedded Chromium browser. A background
''' worker loads the board definition, the view and the organization settings, then the current
''' user, guest or resource statuses. ParseGridData merges those rows with the flattened custom
''' column values into content items and formats them. The ExtendableHTMLGrid turns the items into
''' markup, and BindBrowser serves that markup at a fixed custom-scheme URL. The form is registered
''' as the page's statusBoard JavaScript object, so page script calls its public methods from other
''' threads; that is why they marshal to the UI thread. boardDataLock serializes every load and
''' parse of the shared datasets and grid.
''' </summary>
Public Class frmHTMLStatusBoard

    ''' <summary>
    ''' Holds the latest status rows. LoadViewData disposes and clears it before each query, and it
    ''' is never left Nothing after a load that does not throw.
    ''' </summary>
    Private dsUserStatuses As DataSet
    ''' <summary>
    ''' Flattened custom column values, one row per contact. ParseGridData joins them to the status
    ''' rows on the merge column.
    ''' </summary>
    Private dsContactColumnValues As DataSet
    ''' <summary>
    ''' Resource status rows, used only when the view displays resources without users or guests.
    ''' </summary>
    Private dsResources As DataSet
    'Data-Related Properties
    Private view As BDViews
    ''' <summary>
    ''' Board definition for the default view. It supplies the adapter layout, page layout, style,
    ''' script and version.
    ''' </summary>
    Private htmlStatusBoard As BDHTMLStatusBoards
    Private customColumns As List(Of BDCustomColumns)
    Private dataTypeFormats As List(Of BDDataTypeFormats)

    ''' <summary>
    ''' A single list that ParseGridData clears and refills on each call. Every caller gets back
    ''' this same instance.
    ''' </summary>
    Private htmlContentList As New List(Of IExtendableHTMLContent)
    ''' <summary>
    ''' Guards the datasets, htmlContentList and htmlGrid, because the load worker, the refresh
    ''' worker and JavaScript refresh calls run on different threads.
    ''' </summary>
    Private ReadOnly boardDataLock As New Object

    'Chromium-Related Properties
    Private htmlGrid As ExtendableHTMLGrid
    Private gridBrowser As ChromiumWebBrowser
    ''' <summary>
    ''' Per-user local folder where downloaded picture files are cached by their server file name.
    ''' </summary>
    Private boardResourcesDir As String

    'Organization-Related Properties
    Private org As BDOrganization
    ''' <summary>
    ''' Together with org, decides whether LoadViewData narrows its query to patients. Both stay
    ''' Nothing if only the fallback queries in bwLoadData_DoWork succeed.
    ''' </summary>
    Private orgSettings As BDCompanySettings

    'Formatting Variables
    Private columnDictionary As Dictionary(Of Integer, BDCustomColumns)
    ''' <summary>
    ''' Built from DataTypeFormatsList and keyed by DataTypeFormatSys, so ProcessFormats can find a
    ''' column's format.
    ''' </summary>
    Private dataTypeFormatDictionary As Dictionary(Of Integer, BDDataTypeFormats)
    ''' <summary>
    ''' Remembers picture download outcomes by file name. False means the server returned no data,
    ''' and that file is not requested again.
    ''' </summary>
    Private downloadDictionary As New Dictionary(Of String, Boolean)

    ''' <summary>
    ''' A flag that page script can set and read. Only the reload-existing path of RefreshBoard
    ''' clears it.
    ''' </summary>
    Private reloadImmediately As Boolean = False
    ''' <summary>
    ''' Fixed URL whose content BindBrowser replaces with the generated board page before each full
    ''' load.
    ''' </summary>
    Private StatusBoardUrl As String = "eioboard://eioboardkiosk/board.html"
    ''' <summary>
    ''' Counts partial refreshes. When it reaches 5, RefreshBoard checks the server board version
    ''' and resets it to 0.
    ''' </summary>
    Private counter As Integer = 0


    ''' <summary>
    ''' Builds the browser and its scheme handler. The data load is started later, from the
    ''' browser-initialized event.
    ''' </summary>
    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.boardResourcesDir = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData), Application.CompanyName, Application.ProductName, "BoardResources")
        ' The custom eioboard scheme is registered on these settings, which only take effect if
        ' this call is the one that initializes CEF.
        Dim settings As New CefSettings
        settings.RegisterScheme(New CefCustomScheme() With {
            .SchemeName = "eioboard",
            .SchemeHandlerFactory = New HTMLBoardSchemeHandlerFactory
        })
        ' CEF can be initialized only once per process, so a recreated form reuses the first
        ' initialization.
        If Not Cef.IsInitialized Then
            Cef.Initialize(settings)
        End If
        ' Starts on a blank page. The board markup is loaded by BindBrowser once the data is
        ' ready.
        Me.gridBrowser = New ChromiumWebBrowser("about:blank") With {
            .Dock = DockStyle.Fill
        }
        ' Exposes this form's public methods to page script under the name statusBoard.
        Me.gridBrowser.RegisterJsObject("statusBoard", Me, True)
        Me.gridBrowser.MenuHandler = New CefMenuHandler()
        ' Loading waits for this event because BindBrowser needs an initialized browser to load
        ' into.
        AddHandler Me.gridBrowser.IsBrowserInitializedChanged, AddressOf gridBrowser_Initialized
        Me.Controls.Add(gridBrowser)
        ' The developer buttons are only shown when the global developer flag is set.
        If g_HTMLDeveloper Then
            btnHTMLDeveloper.Visible = True
            btnExitBoard.Visible = True
        End If
    End Sub

    Private Sub gridBrowser_Initialized(sender As Object, args As IsBrowserInitializedChangedEventArgs)
        ' The IsBusy check stops a second load from starting while one is already running.
        If args.IsBrowserInitialized AndAlso (Not bwLoadData.IsBusy) Then
            Me.bwLoadData.RunWorkerAsync()
        End If
    End Sub

    ''' <summary>
    ''' Runs on the worker thread. An exception that escapes here reaches
    ''' bwLoadData_RunWorkerCompleted as e.Error.
    ''' </summary>
    Private Sub bwLoadData_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles bwLoadData.DoWork
        ' A default view of -1 means no board is configured. Nothing is loaded, and the completed
        ' handler closes the board.
        If g_DefaultView <> -1 Then
            Try
                ' One call returns five datasets in a fixed order: custom columns, view,
                ' organization, company settings, data type formats. The indexes below depend on
                ' that order.
                Dim boardDS() As DataSet = daBoard.GetAllAtOnceCustomColumns_View_Org_OrgSettings_DTFormats_Async(g_OrganizationSys, g_DefaultView, 15000)
                If boardDS IsNot Nothing AndAlso boardDS.Count > 0 Then
                    customColumns = boardDS(0).ToList(Of BDCustomColumns)()
                    view = boardDS(1).ToList(Of BDViews)().FirstOrDefault
                    org = boardDS(2).ToList(Of BDOrganization)().FirstOrDefault
                    orgSettings = boardDS(3).ToList(Of BDCompanySettings)().FirstOrDefault
                    dataTypeFormats = boardDS(4).ToList(Of BDDataTypeFormats)()
                End If
            Catch ex As Exception
                Log.WriteLine(ex)
                ' On any other failure, only the columns and the view are fetched again
                ' separately. Org, orgSettings and dataTypeFormats keep their earlier values.
                If Not daBoard.IsConnectionLostException(ex) Then
                    customColumns = daBoard.SearchCustomColumns(Nothing,,, True,,,,, g_OrganizationSys,,,, True).ToList(Of BDCustomColumns)()
                    view = daBoard.Views_GetByViewSys(g_DefaultView).ToList(Of BDViews)().FirstOrDefault
                Else
                    ' A lost connection is rethrown so the completed handler can switch to offline
                    ' handling.
                    Throw ex
                End If
            End Try
            htmlStatusBoard = daBoard.GetHTMLStatusBoard_Async(view.HTMLStatusBoardSys, g_OrganizationSys, 15000).ToList(Of BDHTMLStatusBoards).FirstOrDefault
            Try
                ' ToDictionary throws on a duplicate key. The catch below then only logs it, and
                ' the grid is not rebuilt.
                columnDictionary = customColumns.ToDictionary(Function(p) p.CustomColumnSys, Function(p) p)
                dataTypeFormatDictionary = DataTypeFormatsList.ToDictionary(Function(p) p.DataTypeFormatSys, Function(p) p)

                ' Building the grid and loading the rows happen as one unit, so a concurrent
                ' RefreshBoard never sees a new grid with old data.
                SyncLock boardDataLock
                    InitHTMLGrid()
                    LoadViewData()
                End SyncLock
            Catch ex As Exception
                Log.WriteLine(ex)
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Chooses the adapter from the board type and copies the board's page layout, style and script
    ''' into a new grid. htmlGrid stays Nothing when there is no board definition.
    ''' </summary>
    Private Sub InitHTMLGrid()
        htmlGrid = Nothing
        If htmlStatusBoard IsNot Nothing Then
            If htmlStatusBoard.HTMLStatusBoardTypeSys = HTMLStatusBoardTypes.Resources Then
                Dim resourceGrid = New ExtendableHTMLGrid
                resourceGrid.GridAdapter = New CommonHTMLAdapter(htmlStatusBoard.AdapterLayout)
                ' ResourceSys is added as a client-side field, presumably so page script can
                ' identify which resource was clicked.
                resourceGrid.GridAdapter.ClientSideFields.Add("ResourceSys")
                htmlGrid = resourceGrid
            Else
                Dim statusBoardGrid = New ExtendableHTMLGrid
                statusBoardGrid.GridAdapter = New StatusBoardHTMLAdapter(htmlStatusBoard.AdapterLayout)
                htmlGrid = statusBoardGrid
            End If

            htmlGrid.GridLayout = htmlStatusBoard.BoardLayout
            htmlGrid.Stylesheet = htmlStatusBoard.BoardStyle
            htmlGrid.CodeBehind = htmlStatusBoard.BoardCode
            htmlGrid.Id = g_OrganizationSys
            htmlGrid.BoardResourceURL = g_strEIOBoardServer & "JS/BoardResources/"

        End If
    End Sub

    ''' <summary>
    ''' Loads the current rows for the view into the datasets. Which query runs depends on the
    ''' view's display flags, tested in this order: users and guests, guests only, resources only,
    ''' and otherwise all users.
    ''' </summary>
    Private Sub LoadViewData()
        Dim columnSearch As Integer? = Nothing
        Try
            If (Me.dsUserStatuses IsNot Nothing) Then
                Me.dsUserStatuses.Dispose()
                Me.dsUserStatuses = Nothing
            End If


            ' columnSearch is set to 3 only for healthcare organizations whose settings show only
            ' patients on the status board.
            If org IsNot Nothing AndAlso org.Healthcare AndAlso orgSettings IsNot Nothing AndAlso orgSettings.ShowPatientsOnlyInStatusBoard Then
                columnSearch = 3
            End If

            ' Passes the view's location, status, group and status-location filters and the
            ' configured async timeout.
            If view.DisplayUsers AndAlso view.DisplayGuests Then

                Dim boardDS() As DataSet = daBoard.GetAllAtOnceUserStatusesForGrouping_FlattenContactColumnValues_Async(g_OrganizationSys, view.FilterLocationSys, view.FilterStatusSys, view.FilterGroupSys, view.FilterStatusLocationSys, Nothing, UserTypes.Guest, g_DefaultView, columnSearch, True, g_LoadAsyncTimeout)
                If boardDS IsNot Nothing AndAlso boardDS.Count > 0 Then
                    Me.dsUserStatuses = boardDS(0)
                    Me.dsContactColumnValues = boardDS(1)
                End If
            ElseIf view.DisplayGuests Then
                ' This branch passes no filters and uses its own fixed arguments and a 15000
                ' timeout instead of g_LoadAsyncTimeout.
                Dim boardDS() As DataSet = daBoard.GetAllAtOnceUserStatuses_FlattenContactColumnValues_Async(g_OrganizationSys, Nothing, Nothing, Nothing, Nothing, Nothing, UserTypes.Guest, 2, True, 15000)
                If boardDS IsNot Nothing AndAlso boardDS.Count > 0 Then
                    Me.dsUserStatuses = boardDS(0)
                    Me.dsContactColumnValues = boardDS(1)
                End If
            ElseIf view.DisplayResources Then
                ' Only dsResources is filled here, so dsUserStatuses falls through to the Blank
                ' placeholder below.
                Me.dsResources =
                    daBoard.GetResourcesCurrentStatus(g_OrganizationSys, Nothing, Nothing)
            Else
                Dim boardDS() As DataSet = daBoard.GetAllAtOnceUserStatusesForGrouping_FlattenContactColumnValues_Async(g_OrganizationSys, view.FilterLocationSys, view.FilterStatusSys, view.FilterGroupSys, view.FilterStatusLocationSys, Nothing, Nothing, g_DefaultView, columnSearch, True, g_LoadAsyncTimeout)
                If boardDS IsNot Nothing AndAlso boardDS.Count > 0 Then
                    Me.dsUserStatuses = boardDS(0)
                    Me.dsContactColumnValues = boardDS(1)
                End If
            End If

            ' The placeholder sets hold one empty table, so later code sees non-null data and
            ' parsing yields no rows instead of failing.
            If Me.dsUserStatuses Is Nothing Then
                Me.dsUserStatuses = New DataSet
                Me.dsUserStatuses.Tables.Add("Blank")
            End If

            ' Unlike dsUserStatuses, this set is not cleared first, so it keeps its previous value
            ' when a query returns no sets.
            If Me.dsContactColumnValues Is Nothing Then
                Me.dsContactColumnValues = New DataSet
                Me.dsContactColumnValues.Tables.Add("Blank")
            End If
        Catch ex As Exception
            Log.WriteLine(ex)
            ' After a lost connection the global flag is set and the offline check timer is
            ' started once (period -1). Later RefreshBoard and HandleUserClick calls then skip
            ' their network work.
            If daBoard.IsConnectionLostException(ex) Then
                g_ConnectionInteruption = True
                Log.WriteLine(String.Format("[{0}]Connection error: HTMLStatusBoard LoadData", DateTime.Now.ToString))
                MainScreenForm.tmrOfflineCacheCheck.Change(g_CheckConnectionInterval, -1)
                MainScreenForm.SetErrorMessage("This function is unavailable while offline.")
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Runs on the UI thread after bwLoadData finishes, and performs the full page load.
    ''' </summary>
    Private Sub bwLoadData_RunWorkerCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bwLoadData.RunWorkerCompleted
        Try
            If e.Error IsNot Nothing Then
                Log.WriteLine(e.Error)
                If daBoard.IsConnectionLostException(e.Error) Then
                    g_ConnectionInteruption = True
                    Log.WriteLine(String.Format("[{0}]Connection error: HTMLStatusBoard LoadData", DateTime.Now.ToString))
                    MainScreenForm.tmrOfflineCacheCheck.Change(g_CheckConnectionInterval, -1)
                    MainScreenForm.SetErrorMessage("HTML Status Board not supported while offline.")
                End If
            Else
                ' Reaching this line means DoWork skipped loading because no default view is set.
                If (g_DefaultView = -1) Then
                    AdvMessageBox.Show("You need to have an active HTML Board set in the settings.", "Need Active Board", AdvMessageBoxIcon.Error)
                    Me.CloseStatusBoard()
                Else
                    If Me.dsUserStatuses IsNot Nothing Then
                        SyncLock boardDataLock
                            ' BindGridData receives a freshly parsed list and returns the complete
                            ' page markup, which BindBrowser then loads.
                            BindBrowser(htmlGrid.BindGridData(ParseGridData))
                        End SyncLock
                    End If
                End If
            End If
        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Picks the data source by board type: resources merge on ResourceSys with no custom values,
    ''' and all other boards merge status rows with contact values on ContactSys.
    ''' </summary>
    Private Function ParseGridData() As List(Of IExtendableHTMLContent)
        If htmlStatusBoard.HTMLStatusBoardTypeSys = HTMLStatusBoardTypes.Resources Then
            Return ParseGridData(dsResources, Nothing, "ResourceSys")
        Else
            Return ParseGridData(Me.dsUserStatuses, Me.dsContactColumnValues, "ContactSys")
        End If

    End Function

    ''' <summary>
    ''' Turns the first table of dsStandard into one content item per row. Each item gets the row's
    ''' non-null columns, then the matching custom column values, then a server-location entry, and
    ''' is then formatted.
    ''' </summary>
    Private Function ParseGridData(dsStandard As DataSet, dsCustomColumnValue As DataSet, mergeColumnName As String) As List(Of IExtendableHTMLContent)
        Dim customColumnValueTable As DataTable = Nothing
        Dim groupedDataTable As DataTable = Nothing
        ' Clears the shared list. The caller must hold boardDataLock.
        htmlContentList.Clear()
        Dim data = New Dictionary(Of Integer, DataRow)

        If (Not dsStandard Is Nothing AndAlso dsStandard.Tables.Count > 0) Then
            groupedDataTable = dsStandard.Tables(0)
        End If

        If Not dsCustomColumnValue Is Nothing AndAlso dsCustomColumnValue.Tables.Count > 0 Then
            customColumnValueTable = dsCustomColumnValue.Tables(0)
        End If

        If (customColumnValueTable IsNot Nothing) Then
            For Each row As DataRow In customColumnValueTable.Rows
                ' Indexes custom value rows by their merge column. A duplicate merge value makes
                ' Add throw and ends the parse.
                data.Add(Convert.ToInt32(row(mergeColumnName)), row)
            Next
        End If

        If (groupedDataTable IsNot Nothing) Then
            For Each row As DataRow In groupedDataTable.Rows
                Dim newHTMLContent As IExtendableHTMLContent = CreateHTMLContent(row)
                For Each col As DataColumn In groupedDataTable.Columns
                    If Not IsDBNull(row(col.ColumnName)) Then
                        ' Contents is keyed by column name, and DBNull values are left out instead
                        ' of being stored as empty strings.
                        newHTMLContent.Contents.Add(col.ColumnName, Convert.ToString(row(col.ColumnName)))
                    End If
                Next
                Dim customColumnRow As DataRow = Nothing
                Dim contactSys = Convert.ToInt32(row(mergeColumnName))

                ' Example: a status row with ContactSys 42 picks up the custom value row whose
                ' ContactSys is 42. A row with no match gets only its standard columns.
                If data.ContainsKey(contactSys) Then customColumnRow = data(contactSys)
                If Not customColumnValueTable Is Nothing AndAlso Not customColumnRow Is Nothing Then
                    For Each colVal As DataColumn In customColumnValueTable.Columns
                        If colVal.ColumnName <> mergeColumnName Then
                            If Not IsDBNull(customColumnRow(colVal.ColumnName)) Then
                                ' The merge column is skipped because it is already present. Any
                                ' other column name that matches a standard column makes
                                ' Contents.Add throw.
                                newHTMLContent.Contents.Add(colVal.ColumnName, CStr(customColumnRow(colVal.ColumnName)))
                            End If
                        End If
                    Next
                End If
                ' Every item carries the server base address under a fixed key that page markup
                ' can use.
                newHTMLContent.Contents.Add("EIOBOARDSERVERLOCATION_SYSTEM", g_strEIOBoardServer)
                ProcessFormats(newHTMLContent.Contents)

                htmlContentList.Add(newHTMLContent)
            Next
        End If

        Return htmlContentList
    End Function

    ''' <summary>
    ''' Resource items are keyed only by ResourceSys. Status items need UserSys, GroupSysList,
    ''' UserID, UserTypeSys and ColorCode, and CStr throws if any of these is DBNull.
    ''' </summary>
    Private Function CreateHTMLContent(standardRow As DataRow) As IExtendableHTMLContent
        If htmlStatusBoard.HTMLStatusBoardTypeSys = HTMLStatusBoardTypes.Resources Then
            Return New CommonHTMLContent With {
                .Id = Convert.ToInt32(standardRow("ResourceSys"))
            }
        Else
            Dim shbContent = New StatusBoardHTMLContent(Convert.ToInt32(standardRow("UserSys")), CStr(standardRow("GroupSysList")), CStr(standardRow("UserID")), Convert.ToInt32(standardRow("UserTypeSys"))) With {
                .StatusColor = CStr(standardRow("ColorCode"))
            }
            ' Wait times are read only when the result has this column. The end date column is
            ' then expected too, and DBNull dates become empty strings.
            If standardRow.Table.Columns.Contains("WaitTimeStartDate") Then
                shbContent.WaitTimeStart = CStr(IIf(IsDBNull(standardRow("WaitTimeStartDate")), "", standardRow("WaitTimeStartDate")))
                shbContent.WaitTimeEnd = CStr(IIf(IsDBNull(standardRow("WaitTimeEndDate")), "", standardRow("WaitTimeEndDate")))
            End If
            Return shbContent
        End If

    End Function

    ''' <summary>
    ''' Rewrites values in place. Picture entries trigger a one-time download into the local cache,
    ''' color codes become hex, and custom columns get their data type format.
    ''' </summary>
    Private Sub ProcessFormats(ByRef contentDic As Dictionary(Of String, String))
        ' The keys are copied first because values are reassigned while looping. The array is one
        ' element longer than the key count, and the extra Nothing entry is skipped by the
        ' IsNullOrEmpty test.
        Dim keysList(contentDic.Keys.Count) As String
        contentDic.Keys.CopyTo(keysList, 0)

        For Each key As String In keysList
            If Not (key = "Counter" Or key = "Age" Or String.IsNullOrEmpty(key)) Then
                If key.Contains("PictureLocation") Then
                    If Not String.IsNullOrEmpty(contentDic(key)) Then
                        Dim fileName As String = contentDic(key)
                        ' A file is downloaded when it has no recorded outcome or an earlier
                        ' download succeeded. Either way, an existing cached file is never fetched
                        ' again.
                        If Not downloadDictionary.ContainsKey(fileName) OrElse downloadDictionary(fileName) Then
                            Dim btnIconFilePath As String = IO.Path.Combine(Me.boardResourcesDir, fileName)
                            IO.Directory.CreateDirectory(Path.GetDirectoryName(btnIconFilePath))
                            If Not IO.File.Exists(btnIconFilePath) Then
                                Dim imageData = daBoard.DownloadImage(g_OrganizationSys, fileName)
                                If imageData IsNot Nothing Then
                                    IO.File.WriteAllBytes(btnIconFilePath, imageData)
                                    ' Nothing is recorded when the file already exists on disk, so
                                    ' that lookup only repeats the existence check.
                                    downloadDictionary.Add(fileName, True)
                                Else
                                    downloadDictionary.Add(fileName, False)
                                End If
                            End If
                        End If
                    End If
                Else
                    Dim customColumn As BDCustomColumns = Nothing


                    ' Matches the key against each custom column's mapped name or display name.
                    ' The first match wins.
                    For Each colDicKV In columnDictionary
                        If colDicKV.Value.MappedColumnName = key Or colDicKV.Value.ColumnName = key Then
                            customColumn = colDicKV.Value
                            Exit For
                        End If
                    Next


                    ' Example: StatusColorCode is converted to hex, falling back to white if it
                    ' cannot be parsed, while ColorCodeSys is left alone because it ends with sys.
                    If Not key.ToLower.EndsWith("sys") AndAlso key.ToLower.Contains("colorcode") Then
                        contentDic(key) = ExtendedGraphics.GetHexFromColor(ExtendedGraphics.ParseColor(contentDic(key), Color.White))
                    End If

                    If Not customColumn Is Nothing AndAlso dataTypeFormatDictionary.Keys.Contains(customColumn.DataTypeFormatSys) Then
                        Dim cdtf As BDDataTypeFormats = dataTypeFormatDictionary(customColumn.DataTypeFormatSys)
                        Try
                            ' A formatting failure is swallowed, so the raw value stays in place.
                            contentDic(key) = BDCustomColumns.GetColumnValueFormatted(customColumn, cdtf, contentDic(key))
                        Catch ex As Exception
                        End Try
                    End If

                End If
            End If
        Next
    End Sub


    Private Delegate Sub HandleBackgroundClickInvoker()
    ''' <summary>
    ''' Called from page script. It closes the board only when no logged-in form or employee login
    ''' form is open.
    ''' </summary>
    Public Sub HandleBackgroundClick()
        If Me.InvokeRequired Then
            BeginInvoke(New HandleBackgroundClickInvoker(AddressOf HandleBackgroundClick))
        Else
            If (LoggedInForm Is Nothing AndAlso EmployeeLoginForm Is Nothing) Then
                Me.CloseStatusBoard()
            End If
        End If
    End Sub

    Private Delegate Sub HandleItemClickHandler(id As Integer)
    ''' <summary>
    ''' Called from page script. Off the UI thread it only posts itself back; on the UI thread it
    ''' does nothing.
    ''' </summary>
    Public Sub HandleItemClick(id As Integer)
        If Me.InvokeRequired Then
            BeginInvoke(New HandleItemClickHandler(AddressOf HandleItemClick), id)
        End If
    End Sub

    Private Delegate Sub HandleUserClickInvoker(userSys As Integer, userId As String, userTypeSys As Integer)
    ''' <summary>
    ''' Called from page script when a user tile is clicked. On the UI thread it checks the network,
    ''' then either starts a PIN login or logs the user in directly and closes the board.
    ''' </summary>
    Public Sub HandleUserClick(userSys As Integer, userId As String, userTypeSys As Integer)
        If Me.InvokeRequired Then
            BeginInvoke(New HandleUserClickInvoker(AddressOf HandleUserClick), userSys, userId, userTypeSys)
        Else
            Dim connectionAlive As Boolean = False
            ' When the connection is already flagged as lost, connectionAlive stays False and the
            ' click is ignored.
            If Not g_ConnectionInteruption Then
                Dim checkNetFailed As Object = daBoard.CheckNetwork_Async(g_LoadAsyncTimeout)
                ' CheckNetwork_Async returns Nothing on success, and otherwise returns a failure
                ' value that is logged below.
                connectionAlive = checkNetFailed Is Nothing
                If Not connectionAlive Then
                    MainScreenForm.tmrOfflineCacheCheck.Change(g_CheckConnectionInterval, -1)
                    g_ConnectionInteruption = True
                    Log.WriteLine(String.Format("[{0}]Connection error: Failed net check in HTMLStatusBoard HandleUserClick", DateTime.Now.ToString))
                    Log.WriteLine(checkNetFailed)
                End If
            End If
            If connectionAlive Then
                If userSys > 0 AndAlso Not String.IsNullOrWhiteSpace(userId) Then
                    ' When a PIN is required for non-guests, the employee login form is opened
                    ' with the user ID filled in and its login is triggered. The board stays open.
                    If g_blnPINRequiredWithStatusViewUpdate AndAlso userTypeSys <> UserTypes.Guest Then
                        objApp.LoadForm.EmployeeLogin()
                        objApp.LoadForm.GetActiveEmployeeLoginForm().blnEnterPINMode = False
                        objApp.LoadForm.GetActiveEmployeeLoginForm().blnRequestPINForExternalLogin = True
                        objApp.LoadForm.GetActiveEmployeeLoginForm().txtUserID.Text = userId
                        objApp.LoadForm.GetActiveEmployeeLoginForm().cmdLogin_Click(Me, EventArgs.Empty)
                    Else
                        ' Logs in by userSys alone. The board closes without returning to the
                        ' default main screen only when this login succeeds.
                        If CheckLogin(Nothing, userSys, Nothing, False, False, False, False) Then
                            If objApp.CurrentUser.Guest AndAlso Not g_GuestUseUserLogin Then
                                objApp.LoadForm.GuestConfirmation(ShouldDoSignIn())
                            Else
                                If frmLocked.lngSessionSys <= 0 Then objApp.DataAccess.SetLogginSession()
                                objApp.LoadForm.LoggedIn()
                            End If
                            CloseStatusBoard(False)
                        End If
                    End If
                    Log.WriteLine("END frmStatusBoard_Click")
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Called from page script to set the flag that HasImmediateRefresh reports.
    ''' </summary>
    Public Sub SetImmediateRefresh(val As Boolean)
        Me.reloadImmediately = val
    End Sub

    Public Function HasImmediateRefresh() As Boolean
        Return Me.reloadImmediately
    End Function

    Public Delegate Sub RefreshBoardDelegate(blnReloadExisting As Object)
    ''' <summary>
    ''' Called from page script. With a falsy argument it queues a full reload; otherwise it reloads
    ''' data under the lock and returns only the grid's partial update markup. An empty string is
    ''' returned when offline or when a full reload is queued.
    ''' </summary>
    Public Function RefreshBoard(blnReloadExisting As Object) As String
        Dim connectionAlive As Boolean = False
        If Not g_ConnectionInteruption Then
            Dim checkNetFailed As Object = daBoard.CheckNetwork_Async(g_LoadAsyncTimeout)
            connectionAlive = checkNetFailed Is Nothing
            If Not connectionAlive Then
                MainScreenForm.tmrOfflineCacheCheck.Change(g_CheckConnectionInterval, -1)
                g_ConnectionInteruption = True
                Log.WriteLine(String.Format("[{0}]Connection error: Failed net check in HTMLStatusBoard RefreshBoard", DateTime.Now.ToString))
                Log.WriteLine(checkNetFailed)
            End If
        End If
        If Not connectionAlive Then
            Return ""
        End If

        Dim reloadFull As Boolean = False
        ' The version check runs once counter reaches 5, that is, after five partial refreshes,
        ' and it resets counter to 0. Full reload calls do not advance counter.
        If counter = 5 Then
            Dim ds As DataSet = daBoard.GetHTMLStatusBoardVersion(view.HTMLStatusBoardSys, g_OrganizationSys)
            If ds IsNot Nothing Then
                Dim newVersion As Integer = Convert.ToInt32(ds.Tables(0).Rows(0).Item(0))
                ' A server version above the loaded board's version switches this call to a full
                ' reload, which rebuilds the grid with the new definition.
                If htmlStatusBoard IsNot Nothing AndAlso newVersion > htmlStatusBoard.BoardVersion Then
                    reloadFull = True
                End If
            End If
            counter = 0
        End If


        ' The argument is an Object and is converted to Boolean at run time, so page script may
        ' pass any truthy value.
        If Not blnReloadExisting Then
            If Me.InvokeRequired Then
                ' Only the UI thread may start bwLoadData, so a call from the browser thread posts
                ' itself back and returns immediately.
                BeginInvoke(New RefreshBoardDelegate(AddressOf RefreshBoard), blnReloadExisting)
                Return ""
            Else
                If (Not Me.bwLoadData.IsBusy) Then
                    Me.bwLoadData.RunWorkerAsync()
                End If
                Return ""
            End If
        Else
            If reloadFull Then
                ' The recursive call takes the full reload branch, checking the network again
                ' before it starts bwLoadData.
                RefreshBoard(False)
                reloadImmediately = False
                Return ""
            Else
                SyncLock boardDataLock
                    LoadViewData()
                    counter += 1
                    reloadImmediately = False
                    ' Parsing and the partial update happen inside the same lock as the reload, so
                    ' the rows cannot change between them.
                    Return htmlGrid.GetPartialUpdate(ParseGridData)
                End SyncLock
            End If
        End If
    End Function

    Public Delegate Sub CloseStatusBoardDelegate(blnGoBack As Boolean)
    ''' <summary>
    ''' Optionally shows the default main screen first, then schedules the actual close 50 ms later
    ''' on a one-shot timer, so the close runs after this method has returned.
    ''' </summary>
    Public Sub CloseStatusBoard(Optional blnGoBack As Boolean = True)
        If Me.InvokeRequired Then
            BeginInvoke(New CloseStatusBoardDelegate(AddressOf CloseStatusBoard), blnGoBack)
        Else

            Log.WriteLine("BEGIN CloseHTMLStatusBoard")

            If blnGoBack Then
                ShowDefaultMainScreen()
            End If

            ' A pending close timer is disposed and replaced, so repeated calls produce a single
            ' close.
            If Me.closeStatusBoardTimer IsNot Nothing Then Me.closeStatusBoardTimer.Dispose()
            Me.closeStatusBoardTimer = New System.Threading.Timer(New System.Threading.TimerCallback(AddressOf CloseStatusBoardTask))
            Me.closeStatusBoardTimer.Change(50, System.Threading.Timeout.Infinite)

            Log.WriteLine("END CloseHTMLStatusBoard")
        End If
    End Sub

    Private closeStatusBoardTimer As System.Threading.Timer
    Public Delegate Sub CloseStatusBoardTaskDelegate(StateObj As Object)
    ''' <summary>
    ''' The timer callback runs on a thread-pool thread, so it posts itself to the UI thread before
    ''' closing.
    ''' </summary>
    Private Sub CloseStatusBoardTask(StateObj As Object)
        If Me.InvokeRequired Then
            BeginInvoke(New CloseStatusBoardTaskDelegate(AddressOf CloseStatusBoardTask), StateObj)
        Else
            If Me.closeStatusBoardTimer IsNot Nothing Then
                Me.closeStatusBoardTimer.Dispose()
                Me.closeStatusBoardTimer = Nothing
            End If
            Me.Close()
            ' Clears the global reference so a later board opens as a new form, which reuses the
            ' existing CEF initialization.
            If HTMLStatusBoardForm IsNot Nothing Then
                HTMLStatusBoardForm.Dispose()
                HTMLStatusBoardForm = Nothing
            End If
            Log.WriteLine("END CloseHTMLStatusBoard")
        End If
    End Sub

    ''' <summary>
    ''' Sizes the form to the whole primary screen before maximizing it, then applies the shared
    ''' background.
    ''' </summary>
    Private Sub frmHTMLStatusBoard_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.Width = Screen.PrimaryScreen.Bounds.Width
        Me.Height = Screen.PrimaryScreen.Bounds.Height
        Me.Location = New Point(0, 0)
        Me.WindowState = FormWindowState.Maximized
        objApp.LoadForm.MainBackground(Me)
    End Sub

    Private Sub BindBrowser(ByVal boardBody As String)
        ' The handler factory is cast to DefaultResourceHandlerFactory. If none is available, the
        ' URL loads without the new body being registered.
        Dim resourceHandlerFactory As DefaultResourceHandlerFactory = gridBrowser.ResourceHandlerFactory
        If resourceHandlerFactory IsNot Nothing Then
            ' The old body is unregistered first, so the URL always serves the latest generated
            ' page.
            resourceHandlerFactory.UnregisterHandler(StatusBoardUrl)
            Dim board As ResourceHandler = CefSharp.ResourceHandler.FromString(boardBody)
            resourceHandlerFactory.RegisterHandler(StatusBoardUrl, board)
        End If
        gridBrowser.Load(StatusBoardUrl)
    End Sub

    Private Sub frmHTMLStatusBoard_KeyDown(sender As Object, e As KeyEventArgs) Handles MyBase.KeyDown
        ' Keys.Menu is the Alt key, which opens the Chromium developer tools.
        If e.KeyCode = Keys.Menu Then
            gridBrowser.ShowDevTools()
        End If
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles btnHTMLDeveloper.Click
        gridBrowser.ShowDevTools()
    End Sub

    Private Sub bwRefreshWorker_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles bwRefreshWorker.DoWork
        ' Reloads the rows under the same lock that the other loaders use.
        SyncLock boardDataLock
            LoadViewData()
        End SyncLock
    End Sub

    Private Sub bwRefreshWorker_RunWorkerCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bwRefreshWorker.RunWorkerCompleted
        SyncLock boardDataLock
            ' Rebinds the grid to the reloaded rows under the lock. The markup it returns is not
            ' loaded into the browser here.
            htmlGrid.BindGridData(ParseGridData)
        End SyncLock
    End Sub


    ''' <summary>
    ''' Closes the board and returns to the default main screen.
    ''' </summary>
    Private Sub btnExitBoard_Click(sender As Object, e As EventArgs) Handles btnExitBoard.Click
        CloseStatusBoard(True)
    End Sub

End Class
