Imports DAEIOBoard
Imports DAEIOBoard.BasicData

''' <summary>
''' The standard status board: the default view (g_DefaultView) drawn by StatusBoardUC. The data
''' is reloaded when Counter, counted down once a second by tmrRefreshData, reaches zero; the main
''' screen sets Counter to 1 for an immediate refresh. A click on a person logs that person in as
''' the HTML status board does; a click elsewhere or a key goes back to the default screen.
''' </summary>
Public Class frmStatusBoard

    Private Const RefreshSeconds As Integer = 30

    ' The view and its columns as last loaded from the store, kept for a board opened while the store can't be reached.
    Private Shared view As BDViews
    Private dsUserStatuses As DataSet
    Private Shared dsViewColumns As DataSet
    Private Shared customColumns As List(Of BDCustomColumns)
    Private m_counter As Integer = RefreshSeconds
    Private closeStatusBoardTimer As System.Threading.Timer

    ''' <summary>
    ''' Seconds until the next reload of the board data.
    ''' </summary>
    Public Property Counter() As Integer
        Get
            Return m_counter
        End Get
        Set(ByVal value As Integer)
            m_counter = value
        End Set
    End Property

    Private Sub frmStatusBoard_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.Width = Screen.PrimaryScreen.Bounds.Width
        Me.Height = Screen.PrimaryScreen.Bounds.Height
        Me.Location = New Point(0, 0)
        Me.WindowState = FormWindowState.Maximized
        objApp.LoadForm.MainBackground(Me)
        ' The marquee appears only when it is enabled, a user is set and that user has marquee
        ' text; otherwise the label keeps its designer visibility and the scroll timer stays off.
        If g_EnableMarquee AndAlso objApp.CurrentUser IsNot Nothing AndAlso Not String.IsNullOrEmpty(objApp.CurrentUser.MarqueeText) Then
            lblMarquee.Text = objApp.CurrentUser.MarqueeText
            lblMarquee.Top = Me.ClientSize.Height - lblMarquee.Height
            ' The label starts just past the right edge, and tmrMarqueeScrolling_Tick moves it
            ' left from there.
            lblMarquee.Left = Me.ClientSize.Width
            lblMarquee.Visible = True
            lblMarquee.BringToFront()
            tmrMarqueeScrolling.Enabled = True
        End If
        ' While the connection is interrupted, the shared view, columns and custom columns from an
        ' earlier board are kept, so DoWork skips reloading them.
        If Not g_ConnectionInteruption Then view = Nothing ' loaded anew from the store while it can be reached
        ' RunWorkerAsync throws if the worker is already running, so a load still in progress is
        ' left to finish.
        If Not bwLoadData.IsBusy Then bwLoadData.RunWorkerAsync()
    End Sub

    Private Sub bwLoadData_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles bwLoadData.DoWork
        ' With no default view, DoWork returns without data, and RunWorkerCompleted shows the
        ' missing view message.
        If g_DefaultView = -1 Then Return
        ' The view, its columns and the custom column list are loaded together, so all three
        ' shared fields come from the same read.
        If view Is Nothing Then
            view = DABoard.StaticListFromDataSet(Of BDViews)(daBoard.Views_GetByViewSys(g_DefaultView)).FirstOrDefault
            dsViewColumns = daBoard.GetViewCustomColumns(, g_DefaultView)
            customColumns = DABoard.StaticListFromDataSet(Of BDCustomColumns)(daBoard.SearchCustomColumns(Nothing, , , True, , , , , g_OrganizationSys, , , , True))
        End If
        If view Is Nothing Then Return
        Dim boardDS() As DataSet
        ' A view that shows guests but not users uses the guest-only query. Every other view uses
        ' the grouping query with the view's filters, and adds the guest user type only when
        ' DisplayGuests is set.
        If view.DisplayGuests AndAlso Not view.DisplayUsers Then
            boardDS = daBoard.GetAllAtOnceUserStatuses_FlattenContactColumnValues_Async(g_OrganizationSys, Nothing, Nothing, Nothing, Nothing, Nothing, UserTypes.Guest, 2, True, g_LoadAsyncTimeout)
        Else
            boardDS = daBoard.GetAllAtOnceUserStatusesForGrouping_FlattenContactColumnValues_Async(g_OrganizationSys, view.FilterLocationSys, view.FilterStatusSys, view.FilterGroupSys, view.FilterStatusLocationSys, Nothing, If(view.DisplayGuests, UserTypes.Guest, CType(Nothing, Integer?)), g_DefaultView, Nothing, True, g_LoadAsyncTimeout)
        End If
        ' Only the first DataSet is used. If nothing comes back, dsUserStatuses keeps the previous
        ' load's data, and the board is drawn from that.
        If boardDS IsNot Nothing AndAlso boardDS.Count > 0 Then dsUserStatuses = boardDS(0)
    End Sub

    Private Sub bwLoadData_RunWorkerCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bwLoadData.RunWorkerCompleted
        Try
            If e.Error IsNot Nothing Then
                Log.WriteLine(e.Error)
                ' On a lost connection the offline flag is raised, and the offline check is
                ' scheduled once; a period of -1 means it does not repeat. The refresh countdown
                ' below still restarts.
                If daBoard.IsConnectionLostException(e.Error) Then
                    g_ConnectionInteruption = True
                    MainScreenForm.tmrOfflineCacheCheck.Change(g_CheckConnectionInterval, -1)
                    MainScreenForm.SetErrorMessage("This function is unavailable while offline.")
                End If
            ElseIf g_DefaultView = -1 OrElse view Is Nothing Then
                AdvMessageBox.Show("You need to have an active view set in the settings.", "Need Active View", AdvMessageBoxIcon.Error)
                Me.CloseStatusBoard()
                Return
            ElseIf dsUserStatuses IsNot Nothing AndAlso dsUserStatuses.Tables.Count > 0 Then
                ucStatusBoard.ViewColumnDataSource = BoardColumns()
                ' ToDictionary throws on a duplicate key. The Catch below then logs the error, and
                ' the grid keeps its old content.
                ucStatusBoard.CustomColumns = customColumns.ToDictionary(Function(p) p.CustomColumnSys, Function(p) p)
                ucStatusBoard.DataTypeFormats = DataTypeFormatsList.ToDictionary(Function(p) p.DataTypeFormatSys, Function(p) p)
                ucStatusBoard.UserStatusDataSource = dsUserStatuses.Tables(0)
                ' ViewColumnDataSource is read back so that BoardRows names its columns from the
                ' same table the control was given.
                ucStatusBoard.LoadGrid(BoardRows(dsUserStatuses.Tables(0), ucStatusBoard.ViewColumnDataSource))
            End If
        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
        ' This runs after a caught error as well, so refreshing goes on. The Return in the missing
        ' view branch skips it.
        m_counter = RefreshSeconds
        tmrRefreshData.Enabled = True
    End Sub

    ''' <summary>
    ''' The board's columns as StatusBoardUC reads them: the view's columns with their custom column's names, then the
    ''' hidden system columns its Get* functions find at the end of each block.
    ''' </summary>
    Private Function BoardColumns() As DataTable
        Dim t As New DataTable
        t.Columns.Add("ColumnName")
        t.Columns.Add("MappedColumnName")
        t.Columns.Add("CustomDisplayName")
        t.Columns.Add("ColumnWidth", GetType(Integer))
        t.Columns.Add("CustomColumnSys", GetType(Integer))
        If dsViewColumns IsNot Nothing AndAlso dsViewColumns.Tables.Count > 0 Then
            ' An empty filter keeps every row, and the rows are sorted by ColumnDisplayOrder.
            For Each r As DataRow In dsViewColumns.Tables(0).Select("", "ColumnDisplayOrder")
                ' A view column whose custom column is not in customColumns is left out of the
                ' board.
                Dim column = customColumns.FirstOrDefault(Function(c) c.CustomColumnSys = CInt(r("CustomColumnSys")))
                If column IsNot Nothing Then t.Rows.Add(column.ColumnName, column.MappedColumnName, r("CustomDisplayName"), r("ColumnWidth"), column.CustomColumnSys)
            Next
        End If
        ' The eight system columns always follow the view columns. Each has a 0 width, no display
        ' name and a "_SystemCol" suffix that PersonValue strips.
        For Each systemColumn As String In {"FullName", "Status", "WaitTimeStartDate", "WaitTimeEndDate", "UserSys", "UserID", "UserTypeSys", "ContactSys"}
            t.Rows.Add(systemColumn & "_SystemCol", systemColumn & "_SystemCol", Nothing, 0, DBNull.Value)
        Next
        Return t
    End Function

    ''' <summary>
    ''' The people as StatusBoardUC binds them: RepeatColumnsBy people a row, each value under its grid column's name
    ''' "{block}_{view column}_{name}", e.g. "0_0_FirstName LastName".
    ''' </summary>
    Private Function BoardRows(people As DataTable, columns As DataTable) As DataTable
        ' A RepeatColumnsBy of zero or less is raised to 1, so the Step perRow loop below always
        ' advances.
        Dim perRow As Integer = Math.Max(1, ucStatusBoard.RepeatColumnsBy)
        ' MappedColumnName is used when it is set, and ColumnName otherwise; either one passes
        ' through GetColumnMappingName.
        Dim names = columns.Rows.Cast(Of DataRow)().Select(Function(c) ucStatusBoard.GetColumnMappingName(If(String.IsNullOrEmpty(Convert.ToString(c("MappedColumnName"))), Convert.ToString(c("ColumnName")), Convert.ToString(c("MappedColumnName"))))).ToList()
        Dim t As New DataTable
        ' Grid columns are laid out block by block: every view column of block 0, then every view
        ' column of block 1, and so on.
        For i As Integer = 0 To perRow - 1
            For r As Integer = 0 To names.Count - 1
                t.Columns.Add(String.Format("{0}_{1}_{2}", i, r, names(r)), GetType(Object))
            Next
        Next
        ' For example, 5 people with perRow 2 give rows starting at p = 0, 2 and 4. The last row
        ' fills only block 0, and block 1's cells keep the new row's default value.
        For p As Integer = 0 To people.Rows.Count - 1 Step perRow
            Dim row = t.NewRow()
            For i As Integer = 0 To Math.Min(perRow, people.Rows.Count - p) - 1
                For r As Integer = 0 To names.Count - 1
                    row(String.Format("{0}_{1}_{2}", i, r, names(r))) = PersonValue(people.Rows(p + i), names(r))
                Next
            Next
            t.Rows.Add(row)
        Next
        Return t
    End Function

    ''' <summary>A person's value for a board column name: a column of that name, or its parts joined ("FirstName LastName").</summary>
    Private Shared Function PersonValue(person As DataRow, name As String) As Object
        name = name.Replace("_SystemCol", "")
        If name = "FullName" Then name = "FirstName LastName"
        If person.Table.Columns.Contains(name) Then Return person(name)
        ' A name containing ", " is split on that, so "LastName, FirstName" is joined back with a
        ' comma. Otherwise the split is on single spaces.
        Dim separator As String = If(name.Contains(", "), ", ", " ")
        Dim parts = name.Split(New String() {separator}, StringSplitOptions.None)
        ' If any part has no column, the whole value is DBNull rather than a partial join.
        If Not parts.All(Function(x) person.Table.Columns.Contains(x)) Then Return DBNull.Value
        Return String.Join(separator, parts.Select(Function(x) Convert.ToString(person(x))))
    End Function

    Private Sub tmrRefreshData_Tick(sender As Object, e As EventArgs) Handles tmrRefreshData.Tick
        m_counter -= 1
        ' Using <= rather than = means a counter set to zero or below still triggers a reload.
        If m_counter <= 0 AndAlso Not bwLoadData.IsBusy Then
            ' The timer stays off until RunWorkerCompleted restarts it with a fresh count. A
            ' Counter set during a load is therefore overwritten by RefreshSeconds.
            tmrRefreshData.Enabled = False
            bwLoadData.RunWorkerAsync()
        End If
    End Sub

    Private Sub tmrMarqueeScrolling_Tick(sender As Object, e As EventArgs) Handles tmrMarqueeScrolling.Tick
        lblMarquee.Left -= 2
        ' Once the label has fully left the left edge, it restarts at the right edge.
        If lblMarquee.Right < 0 Then lblMarquee.Left = Me.ClientSize.Width
    End Sub

    Private Sub ucStatusBoard_StatusBoardClick(sender As Object, e As EventArgs) Handles ucStatusBoard.StatusBoardClick
        Dim grid As DataGridView = TryCast(sender, DataGridView)
        If grid Is Nothing OrElse grid.CurrentCell Is Nothing Then
            ' A click outside a cell closes the board only when neither login form is open.
            If LoggedInForm Is Nothing AndAlso EmployeeLoginForm Is Nothing Then Me.CloseStatusBoard()
            Return
        End If
        If Not g_AllowStatusChangesFromTheStatusView Then Return
        Dim userSys As Integer? = ucStatusBoard.GetUserSys(grid.CurrentCell)
        Dim userId As String = ucStatusBoard.GetUserID(grid.CurrentCell)
        Dim userTypeSys As Integer? = ucStatusBoard.GetUserTypeSys(grid.CurrentCell)
        ' Both ids come from the hidden system columns of the clicked cell's block. A click on a
        ' row without both ids does nothing.
        If userSys.GetValueOrDefault > 0 AndAlso Not String.IsNullOrWhiteSpace(userId) Then
            ' For non-guests, a PIN is demanded: the employee login form is prefilled with the
            ' user id and submitted, and the board stays open.
            If g_blnPINRequiredWithStatusViewUpdate AndAlso userTypeSys.GetValueOrDefault <> UserTypes.Guest Then
                objApp.LoadForm.EmployeeLogin()
                objApp.LoadForm.GetActiveEmployeeLoginForm().blnEnterPINMode = False
                objApp.LoadForm.GetActiveEmployeeLoginForm().blnRequestPINForExternalLogin = True
                objApp.LoadForm.GetActiveEmployeeLoginForm().txtUserID.Text = userId
                objApp.LoadForm.GetActiveEmployeeLoginForm().cmdLogin_Click(Me, EventArgs.Empty)
            ElseIf CheckLogin(Nothing, userSys.Value, Nothing, False, False, False, False) Then
                If objApp.CurrentUser.Guest AndAlso Not g_GuestUseUserLogin Then
                    objApp.LoadForm.GuestConfirmation(ShouldDoSignIn())
                Else
                    ' A login session is created only when none exists yet.
                    If frmLocked.lngSessionSys <= 0 Then objApp.DataAccess.SetLogginSession()
                    objApp.LoadForm.LoggedIn()
                End If
                ' The board closes without returning to the default screen, because LoggedIn or
                ' GuestConfirmation has already shown the next screen.
                CloseStatusBoard(False)
            End If
            Log.WriteLine("END frmStatusBoard_Click")
        End If
    End Sub

    Private Sub ucStatusBoard_StatusBoardKeyUp(sender As Object, e As KeyEventArgs) Handles ucStatusBoard.StatusBoardKeyUp
        ' Only Escape closes the board; other keys are ignored here.
        If e.KeyCode = Keys.Escape Then CloseStatusBoard()
    End Sub

    Public Delegate Sub CloseStatusBoardDelegate(blnGoBack As Boolean)
    Public Sub CloseStatusBoard(Optional blnGoBack As Boolean = True)
        ' Calls from other threads are queued to the UI thread with BeginInvoke, which does not
        ' wait for the close.
        If Me.InvokeRequired Then
            BeginInvoke(New CloseStatusBoardDelegate(AddressOf CloseStatusBoard), blnGoBack)
        Else
            Log.WriteLine("BEGIN CloseStatusBoard")
            ' Both timers stop first, so no reload or scroll starts while the board closes.
            tmrRefreshData.Enabled = False
            tmrMarqueeScrolling.Enabled = False
            If blnGoBack Then
                ShowDefaultMainScreen(True)
            End If
            ' The form is not closed here. A one-shot timer fires once after 50 ms, and because
            ' its callback runs off the UI thread, CloseStatusBoardTask marshals back. The field
            ' keeps a reference to the timer until then.
            Me.closeStatusBoardTimer = New System.Threading.Timer(New System.Threading.TimerCallback(AddressOf CloseStatusBoardTask))
            Me.closeStatusBoardTimer.Change(50, System.Threading.Timeout.Infinite)
            Log.WriteLine("END CloseStatusBoard")
        End If
    End Sub

    Public Delegate Sub CloseStatusBoardTaskDelegate(StateObj As Object)
    Private Sub CloseStatusBoardTask(StateObj As Object)
        If Me.InvokeRequired Then
            BeginInvoke(New CloseStatusBoardTaskDelegate(AddressOf CloseStatusBoardTask), StateObj)
        Else
            Me.Close()
            ' The shared reference is cleared and disposed only while it still points to this
            ' instance, so a newer board is left alone.
            If StatusBoardForm Is Me Then
                StatusBoardForm.Dispose()
                StatusBoardForm = Nothing
            End If
        End If
    End Sub

End Class
