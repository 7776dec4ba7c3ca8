Imports System.Windows.Forms
Imports ElreVex
Imports DAEIOBoard.BasicData

''' <summary>
''' Rooms as the kiosk's room screens book them: the time screen (frmEventTime), frmAddEditEvent's Reserve Now
''' (CheckResourceAvailability, InsertUpdateEvents), the room display with its event details, and frmResourceStatus's
''' In Use / Available (SetResourceStatus), over a store with one room.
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
                            EventDetailsForm = Nothing
                            EmployeeLoginResourceSchedulingForm = Nothing
                        End Sub)
    End Sub

    ''' <summary>Books the room on the reservation screen as a visitor would: a title, the time, Reserve Now. Returns the screen's message (none when booked).</summary>
    Private Function Book(title As String, start As Date, minutes As Integer, Optional eventSys As Integer = 0) As String
        ' The start as How Long's Reserved From takes it from its time screen: the day shown, hour and minute typed, OK.
        Dim ev As New BDEvents With {.EventSys = eventSys}
        Dim time As New frmEventTime With {.SelectedResource = boardRoom, .SelectedEvent = ev, .EventStartDateTime = start.Date, .ReservedFrom = True}
        time.Show()
        Dim picker = Member(Of HelperLibrary.AdvDateTimePicker)(time, "dtpDateTime")
        Member(Of TextBox)(picker, "txtHour").Text = start.ToString("HH")
        Member(Of TextBox)(picker, "txtMinute").Text = start.ToString("mm")
        CallPrivate(time, "cmdOK_Click", time, EventArgs.Empty)
        ev.StartDateTime = time.EventStartDateTime
        ev.EndDateTime = ev.StartDateTime.AddMinutes(minutes)
        time.Close()
        o.LoadForm.AddEditEvent(boardRoom, ev)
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
        Return Store("SELECT EventName, StartDateTime FROM Events WHERE ResourceSysString = '1' ORDER BY StartDateTime").Rows.Cast(Of DataRow)().Select(Function(r) CStr(r(0)) & " " & CDate(r(1)).ToString("HH:mm")).ToArray()
    End Function

    <Fact>
    Public Sub BookedRoomRefusesAClashAndShowsInUse()
        OnUIThread(Sub()
                       ' After each try the screen returns to the room display, which the Meeting Room add-on's licence check
                       ' (kept in force) refuses here with a message: that one is expected.
                       Assert.Equal("", Book("Budget review", nine, 60))
                       Assert.Equal(GlobalMessages.GetText(GlobalMessages.LabelMessages.ResourceUnavailable), Book("Sales call", nine.AddMinutes(30), 60))
                       Assert.Equal("", Book("Standup", nine.AddMinutes(75), 15))
                       Assert.Equal({"Budget review 09:00", "Standup 10:15"}, Bookings())

                       ' Taken now: the room's status screen marks it in use, and the store's current status says so.
                       Dim status As New frmResourceStatus With {.SelectedResource = boardRoom}
                       CallPrivate(status, "cmdInUse_Click", status, EventArgs.Empty)
                       Dim room = daBoard.GetResourcesCurrentStatus(1, 1, Nothing).Tables(0).Rows(0)
                       Assert.Equal("In Use", room("ResourceStatusName"))
                       Assert.True(CBool(room("Unavailable")))
                       NoDialogs("IsAddonLicensed")
                   End Sub)
    End Sub

    ''' <summary>
    ''' The room display (opened as LoadForm.MeetingRoomDisplay opens it once the add-on check passes) shows the room's next
    ''' event and opens its details; Edit there asks for an employee login, after which the editor holds that event.
    ''' </summary>
    <Fact>
    Public Sub RoomDisplayOpensTheEventWhoseEditLeadsThroughALoginToTheEditor()
        OnUIThread(Sub()
                       Setting("ResourceEventEditEnabled", True)
                       Setting("ResourceEventEditReqAuth", True)
                       LoadEIOBoardSettings()
                       Assert.Equal("", Book("Budget review", nine, 60))
                       MeetingRoomDisplayForm = New frmMeetingRoomDisplay
                       MeetingRoomDisplayForm.Show()
                       Assert.Equal("Budget review " & nine.ToString("g"), Member(Of ListView)(MeetingRoomDisplayForm, "lstResources").Items(0).SubItems(2).Text)
                       CallPrivate(MeetingRoomDisplayForm, "lstResources_ItemActivate", Nothing, EventArgs.Empty)
                       Assert.Equal("Budget review", Member(Of Label)(EventDetailsForm, "lblTitle").Text)

                       CallPrivate(EventDetailsForm, "cmdUpdate_Click", Nothing, EventArgs.Empty)
                       Assert.True(EmployeeLoginResourceSchedulingForm.Visible)
                       ' The login's licence check (ValidateKeyEx) refuses here: go on behind it as CheckLogin fills the user.
                       o.CurrentUser.UserSys = 10
                       o.CurrentUser.ContactSys = 10
                       o.CurrentUser.FirstName = "Ada"
                       CallPrivate(EmployeeLoginResourceSchedulingForm, "LoginSucceeded")
                       Assert.Equal("Budget review", Member(Of Button)(AddEditEventForm, "btnEventTitle").Text)
                       Assert.Equal(nine, AddEditEventForm.SelectedEvent.StartDateTime)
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

    ''' <summary>
    ''' The resource selection (opened as LoadForm.ResourcesSelection opens it) hands the room picked to the status screen;
    ''' picked again while that screen is still open, the other room takes its place there, and In Use marks that one.
    ''' </summary>
    <Fact>
    Public Sub StatusScreenStillOpenTakesTheRoomPickedNext()
        OnUIThread(Sub()
                       Seed("INSERT INTO Resources (ResourceSys, OrganizationSys, ResourceName) VALUES (2, 1, 'Quiet Room')")
                       For Each room In {"Board Room", "Quiet Room"}
                           o.LoadForm.ResourcesSelection()
                           Dim selection = ResourceSelectionForm
                           Member(Of ListView)(selection, "lstResources").Items.Cast(Of ListViewItem)().Single(Function(i) i.Text = room).Selected = True
                           CallPrivate(selection, "cmdOK_Click", selection, EventArgs.Empty)
                           Assert.Equal(room & " (Available)", Member(Of Label)(ResourceStatusForm, "lblSummary").Text)
                       Next
                       CallPrivate(ResourceStatusForm, "cmdInUse_Click", Nothing, EventArgs.Empty)
                       Assert.Equal({"Board Room Available", "Quiet Room In Use"}, daBoard.GetResourceStatuses(1, 0, Nothing).Tables(0).Rows.Cast(Of DataRow)().Select(Function(r) r("ResourceName") & " " & r("ResourceStatusName")))
                       NoDialogs()
                   End Sub)
    End Sub

End Class
