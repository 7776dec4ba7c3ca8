Imports System.Windows.Forms
Imports ElreVex
Imports DAEIOBoard.BasicData

''' <summary>
''' Rooms as the kiosk's room screens book them: frmAddEditEvent's Reserve Now (CheckResourceAvailability,
''' InsertUpdateEvents) and frmResourceStatus's In Use / Available (SetResourceStatus), over a store with one room.
''' </summary>
Public Class RoomTests
    Implements IDisposable

    Private ReadOnly boardRoom As New BDResourceStatus With {.ResourceSys = 1, .ResourceName = "Board Room"}
    Private ReadOnly nine As Date = Date.Today.AddDays(1).AddHours(9)

    Public Sub New()
        OnUIThread(Sub()
                       StartVisitorKiosk()
                       Seed("INSERT INTO Resources (ResourceSys, OrganizationSys, ResourceName) VALUES (1, 1, 'Board Room')")
                       ' This kiosk is the Board Room's display.
                       Setting("MeetingRoomDisplayEnabled", True)
                       Setting("MeetingRoomDisplayResourceSys", 1)
                       LoadEIOBoardSettings()
                   End Sub)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        EndVisitorKiosk(Sub()
                            AddEditEventForm = Nothing
                            MeetingRoomDisplayForm = Nothing
                        End Sub)
    End Sub

    ''' <summary>Books the room on the reservation screen as a visitor would: a title, the time, Reserve Now. Returns the screen's message (none when booked).</summary>
    Private Function Book(title As String, start As Date, minutes As Integer, Optional eventSys As Integer = 0) As String
        o.LoadForm.AddEditEvent(boardRoom, New BDEvents With {.EventSys = eventSys, .StartDateTime = start, .EndDateTime = start.AddMinutes(minutes)})
        Dim screen = AddEditEventForm
        Member(Of Button)(screen, "btnEventTitle").Text = title
        CallPrivate(screen, "cmdSave_Click", screen, EventArgs.Empty)
        Dim message = Member(Of Label)(screen, "lblError").Text
        ' The screen then goes back to the room display (refused here by its add-on licence check), which closes it.
        screen.Close()
        AddEditEventForm = Nothing
        Return message
    End Function

    Private Function Bookings() As String()
        Return Store("SELECT EventName FROM Events WHERE ResourceSysString = '1' ORDER BY StartDateTime").Rows.Cast(Of DataRow)().Select(Function(r) CStr(r(0))).ToArray()
    End Function

    <Fact>
    Public Sub BookedRoomRefusesAClashAndShowsInUse()
        OnUIThread(Sub()
                       ' After each try the screen returns to the room display, which the Meeting Room add-on's licence check
                       ' (kept in force) refuses here with a message: that one is expected.
                       Assert.Equal("", Book("Budget review", nine, 60))
                       Assert.Equal(GlobalMessages.GetText(GlobalMessages.LabelMessages.ResourceUnavailable), Book("Sales call", nine.AddMinutes(30), 60))
                       Assert.Equal("", Book("Standup", nine.AddMinutes(60), 15))
                       Assert.Equal({"Budget review", "Standup"}, Bookings())

                       ' Taken now: the room's status screen marks it in use, and the store's current status says so.
                       Dim status As New frmResourceStatus With {.SelectedResource = boardRoom}
                       CallPrivate(status, "cmdInUse_Click", status, EventArgs.Empty)
                       Dim room = daBoard.GetResourcesCurrentStatus(1, 1, Nothing).Tables(0).Rows(0)
                       Assert.Equal("In Use", room("ResourceStatusName"))
                       Assert.True(CBool(room("Unavailable")))
                       NoDialogs("IsAddonLicensed")
                   End Sub)
    End Sub

    ''' <summary>Moving a booking to a time that overlaps its old one: it must not clash with itself, and stays one booking.</summary>
    <Fact>
    Public Sub MovedBookingDoesNotClashWithItself()
        OnUIThread(Sub()
                       Assert.Equal("", Book("Budget review", nine, 60))
                       Dim eventSys = CInt(Store("SELECT EventSys FROM Events").Rows(0)(0))
                       Assert.Equal("", Book("Budget review", nine.AddMinutes(30), 60, eventSys))
                       Assert.Equal({nine.AddMinutes(30)}, Store("SELECT StartDateTime FROM Events").Rows.Cast(Of DataRow)().Select(Function(r) CDate(r(0))).ToArray())
                       NoDialogs("IsAddonLicensed")
                   End Sub)
    End Sub

End Class
