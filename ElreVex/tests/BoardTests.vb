Imports System.ComponentModel
Imports System.Windows.Forms
Imports ElreVex
Imports HelperLibrary.GroupGridView

''' <summary>
''' The status board (frmStatusBoard with its StatusBoardUC) as the kiosk opens it for its default view:
''' the people of the store with their current statuses; a click on one logs that person in.
''' </summary>
Public Class BoardTests
    Implements IDisposable

    Public Sub New()
        OnUIThread(Sub()
                       StartVisitorKiosk()
                       ' Two employees, one in and one out; a view of their names and statuses, the kiosk's default view.
                       SeedEmployee(10, "1001", "Ann", "Employee")
                       SeedEmployee(11, "1002", "Bob", "Worker")
                       Seed("INSERT INTO StatusHistory (StatusHistorySys, ContactSys, StatusSys, DateUpdated) VALUES (1, 10, 1, @t), (2, 11, 2, @t);" &
                            "UPDATE Users SET StatusHistorySys = ContactSys - 9 WHERE ContactSys IN (10, 11);" &
                            "INSERT INTO CustomColumns (CustomColumnSys, OrganizationSys, ColumnName, SettingValueTypeSys, MappedColumnName, IsSystem) VALUES (3, 1, 'Name', 1, 'FirstNameLastName', 1), (4, 1, 'Status', 1, 'StatusName', 1);" &
                            "INSERT INTO Views (ViewSys, ViewName, OrganizationSys, DisplayUsers, DisplayGuests, BoardType) VALUES (1, 'Lobby', 1, 1, 0, 0);" &
                            "INSERT INTO ViewCustomColumns (ViewSys, CustomColumnSys, ColumnWidth, ColumnDisplayOrder) VALUES (1, 3, 200, 1), (1, 4, 100, 2)", "@t", Date.Now)
                       Setting("DefaultView", 1)
                       Setting("EnableStatusView", True)
                       Setting("AllowStatusChangesFromTheStatusView", True)
                       LoadEIOBoardSettings()
                   End Sub)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        EndVisitorKiosk(Sub()
                            StatusBoardForm = Nothing
                            HTMLStatusBoardForm = Nothing
                        End Sub)
    End Sub

    ' The start with the status board as its first screen and an HTML board as the default view (Win32.ForceActivate
    ' through the stand-in stubs/Win32): the page lists the people, and a click on one (the page's script calls
    ' HandleUserClick) logs that person in, where the licence check refuses.
    <Fact>
    Public Sub HTMLBoardOpensAtTheStartAndShowsThePeople()
        OnUIThread(Sub()
                       Seed("INSERT INTO HTMLStatusBoards (HTMLStatusBoardSys, OrganizationSys, HTMLStatusBoardName, HTMLStatusBoardTypeSys, BoardLayout, AdapterLayout) VALUES (1, 1, 'Lobby', 1, '<ul>{{Items}}</ul>', '<li>{{Name}} {{Status}}</li>');" &
                            "UPDATE Views SET BoardType = 1, HTMLStatusBoardSys = 1 WHERE ViewSys = 1")
                       Setting("StartUpForm", "Status Board")
                       LoadEIOBoardSettings()
                       ShowDefaultMainScreen()
                       Assert.True(HTMLStatusBoardForm IsNot Nothing AndAlso HTMLStatusBoardForm.Visible)
                       Dim browser = Member(Of Control)(HTMLStatusBoardForm, "gridBrowser")
                       Assert.True(PumpUntil(Function() Member(Of String)(browser, "content").Contains("<li>Ann Employee In</li>")), "the board does not list Ann")
                       Assert.Contains("<li>Bob Worker Out</li>", Member(Of String)(browser, "content"))
                       HTMLStatusBoardForm.HandleUserClick(10, "1001", 1)
                       NoDialogs("expired")
                       Assert.Single(DialogsClosed)
                   End Sub)
    End Sub

    ' The start with the status board as its first screen while offline, offline caching on and nothing cached yet: the
    ' main screen takes over from the screen before, which closes.
    <Fact>
    Public Sub OfflineWithNothingCachedTheBoardStartShowsTheMainScreen()
        OnUIThread(Sub()
                       Setting("StartUpForm", "Status Board")
                       LoadEIOBoardSettings()
                       o.LoadForm.EmployeeLogin()
                       g_EnableOfflineCaching = True
                       g_ConnectionInteruption = True
                       ShowDefaultMainScreen(previousForm:=EmployeeLoginForm)
                       Assert.Same(MainScreenForm, FPAuthenticationHandlers.ActiveForm)
                   End Sub)
    End Sub

    <Fact>
    Public Sub BoardShowsThePeopleAndAClickOnOneReachesTheirLogin()
        OnUIThread(Sub()
                       g_EnableOfflineCaching = True
                       CallPrivate(MainScreenForm, "cmdStatusBoard_Click", MainScreenForm, EventArgs.Empty)
                       Assert.True(PumpUntil(Function() StatusBoardForm IsNot Nothing AndAlso Not Member(Of BackgroundWorker)(StatusBoardForm, "bwLoadData").IsBusy), "board 1")
                       Application.DoEvents()

                       Dim gridOf = Function() Member(Of StatusBoardUC)(StatusBoardForm, "ucStatusBoard").Controls.Cast(Of Control)().SelectMany(Function(c) c.Controls.OfType(Of GroupGridView)()).Single()
                       Dim grid = gridOf()
                       Dim rows = Function() gridOf().Rows.Cast(Of DataGridViewRow)().Select(Function(r) String.Join(" ", r.Cells.Cast(Of DataGridViewCell)().Where(Function(c) c.OwningColumn.Visible).Select(Function(c) Convert.ToString(c.Value)))).ToArray()
                       Dim shown = rows()
                       ' The kiosk's admin account (no name) is a user too: its row stays blank.
                       Assert.Equal({"Ann Employee In", "Bob Worker Out"}, shown.Where(Function(x) x.Trim() <> "").ToArray())

                       ' A click on Ann logs her in (CheckLogin by her UserSys), where the licence check refuses: the store has no key.
                       grid.CurrentCell = grid.Rows(Array.IndexOf(shown, "Ann Employee In")).Cells(0)
                       CallPrivate(grid, "OnClick", EventArgs.Empty)
                       NoDialogs("expired")
                       Assert.Single(DialogsClosed)

                       ' With offline caching on (from the start, so the main screen kept the views) and the store down (its file out of
                       ' reach), the board opened again lists them from what its last load kept (the cache, Board), with Ann's status as
                       ' the logged-in screen sets it offline; the main screen's connection message tells when that load was.
                       StatusBoardForm.CloseStatusBoard()
                       Assert.True(PumpUntil(Function() StatusBoardForm Is Nothing), "closed")
                       WithStoreDown(Sub()
                                         daBoard.UpdateStatusInCache(10, 2, "Out", "", "", Nothing)
                                         CallPrivate(MainScreenForm, "cmdStatusBoard_Click", MainScreenForm, EventArgs.Empty)
                                         Assert.True(PumpUntil(Function() StatusBoardForm IsNot Nothing AndAlso Not Member(Of BackgroundWorker)(StatusBoardForm, "bwLoadData").IsBusy), "board 2")
                                         Application.DoEvents()
                                         Assert.Equal({"Ann Employee Out", "Bob Worker Out"}, rows().Where(Function(x) x.Trim() <> "").ToArray())
                                         Dim message = Member(Of Label)(MainScreenForm, "lblConnectionMessage")
                                         Assert.True(PumpUntil(Function() message.Text.Contains("Last Refresh on " & Date.Now.ToShortDateString())), message.Text)
                                     End Sub)
                   End Sub)
    End Sub

End Class
