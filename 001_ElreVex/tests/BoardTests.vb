Imports System.ComponentModel
Imports System.Windows.Forms
Imports ElreVex
Imports HelperLibrary.GroupGridView

''' <summary>
''' The status board (frmStatusBoard with its StatusBoardUC) as the kiosk opens it for its default view:
''' the people of the store with their current statuses.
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
                       LoadEIOBoardSettings()
                   End Sub)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        EndVisitorKiosk(Sub() StatusBoardForm = Nothing)
    End Sub

    <Fact>
    Public Sub BoardShowsThePeopleWithTheirStatuses()
        OnUIThread(Sub()
                       o.LoadForm.StatusBoard()
                       Dim worker = Member(Of BackgroundWorker)(StatusBoardForm, "bwLoadData")
                       PumpUntil(Function() Not worker.IsBusy)
                       Application.DoEvents()

                       Dim board = Member(Of StatusBoardUC)(StatusBoardForm, "ucStatusBoard")
                       Dim shown = board.Controls.Cast(Of Control)().SelectMany(Function(c) c.Controls.OfType(Of GroupGridView)()).
                           SelectMany(Function(g) g.Rows.Cast(Of DataGridViewRow)()).
                           Select(Function(r) String.Join(" ", r.Cells.Cast(Of DataGridViewCell)().Where(Function(c) c.OwningColumn.Visible).Select(Function(c) Convert.ToString(c.Value)))).ToArray()
                       ' The kiosk's admin account (no name) is a user too: its row stays blank.
                       Assert.Equal({"Ann Employee In", "Bob Worker Out"}, shown.Where(Function(x) x.Trim() <> "").ToArray())
                       NoDialogs()
                   End Sub)
    End Sub

End Class
