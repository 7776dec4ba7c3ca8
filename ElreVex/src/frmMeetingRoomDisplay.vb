Imports DAEIOBoard.BasicData
Imports HelperLibrary

''' <summary>
''' The meeting room display: the availability of the kiosk's room (g_MeetingRoomDisplayResourceSys,
''' or every resource of the organization when none is set), reloaded every
''' g_RoomViewRefreshInterval seconds, each with its current or next event. Activating a resource opens
''' that event's details; Reserve Now opens the event editor for the chosen resource when reservations
''' are enabled; Back returns to the default screen.
''' </summary>
Public Class frmMeetingRoomDisplay

    ''' <summary>
    ''' Load shows the texts, hides Reserve Now when reservations are disabled and fills the list
    ''' once before starting the timer, so the first reload comes one interval later.
    ''' </summary>
    Private Sub frmMeetingRoomDisplay_Load(sender As Object, e As EventArgs) Handles Me.Load
        Try
            lblHeader.Text = GlobalMessages.GetText(GlobalMessages.ButtonMessages.ResourceAvailability)
            cmdReserveNow.Text = GlobalMessages.GetText(GlobalMessages.ButtonMessages.ResourceReserveNow)
            cmdBack.Text = GlobalMessages.GetText(GlobalMessages.ButtonMessages.ResourceBack)
            cmdReserveNow.Visible = g_ResourceReservationEnabled
            globalClass.ResizeFormControls(Me, 16.0F)
            ' A zero or negative setting keeps the timer's designer interval; a setting of 30
            ' gives 30000 milliseconds.
            If g_RoomViewRefreshInterval > 0 Then tmrRefresh.Interval = g_RoomViewRefreshInterval * 1000
            DisplayResources()
            tmrRefresh.Start()
        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub

    Private Sub DisplayResources()
        ' The selection is read before the list is cleared, so a reload keeps the same resource
        ' selected; with no selection, the configured room is used.
        Dim selectedSys As Integer = If(SelectedResource IsNot Nothing, SelectedResource.ResourceSys, g_MeetingRoomDisplayResourceSys)
        ' A zero or negative room setting is sent as Nothing rather than as the number.
        Dim resourceSys As Integer? = If(g_MeetingRoomDisplayResourceSys > 0, g_MeetingRoomDisplayResourceSys, CType(Nothing, Integer?))
        Dim statuses As List(Of BDResourceStatus) = DataSetEx.ToList(Of BDResourceStatus)(daBoard.GetResourceStatuses(CInt(g_OrganizationSys), resourceSys, Nothing))
        lstResources.BeginUpdate()
        Try
            lstResources.Items.Clear()
            For Each status As BDResourceStatus In statuses
                If status.ResourceSys <= 0 Then Continue For
                Dim item As New ListViewItem(status.ResourceName)
                item.SubItems.Add(status.ResourceStatusName)
                ' Each shown resource gets its own query from now to one year ahead, and the event
                ' with the earliest start is kept, so events more than a year away are not shown.
                Dim ev As BDEvents = DataSetEx.ToList(Of BDEvents)(daBoard.CheckResourceAvailability(g_OrganizationSys, Nothing, Now, Now.AddYears(1), status.ResourceSys)).OrderBy(Function(x) x.StartDateTime).FirstOrDefault()
                ' An event that started at or before now is marked as happening; a later one is
                ' the next event.
                If ev IsNot Nothing Then ev.Happening = ev.StartDateTime <= Now
                ' The event is stored on the third cell's Tag, where SelectedEvent reads it back;
                ' with no event the cell is empty and its Tag is Nothing.
                item.SubItems.Add(If(ev Is Nothing, "", String.Format("{0} {1:g}", ev.EventName, ev.StartDateTime))).Tag = ev
                item.Tag = status
                lstResources.Items.Add(item)
                ' The remembered resource is selected, and the first row added is always selected
                ' too, so a non-empty list has a selection even when nothing matches.
                If status.ResourceSys = selectedSys OrElse lstResources.Items.Count = 1 Then item.Selected = True
            Next
        Finally
            lstResources.EndUpdate()
        End Try
    End Sub

    ''' <summary>
    ''' Reads the status from the Tag of the first selected row, or gives Nothing when no row is
    ''' selected.
    ''' </summary>
    Private ReadOnly Property SelectedResource As BDResourceStatus
        Get
            If lstResources.SelectedItems.Count = 0 Then Return Nothing
            Return CType(lstResources.SelectedItems(0).Tag, BDResourceStatus)
        End Get
    End Property

    ''' <summary>
    ''' Gives Nothing when no row is selected or when the selected resource has no event.
    ''' </summary>
    Private ReadOnly Property SelectedEvent As BDEvents
        Get
            If lstResources.SelectedItems.Count = 0 Then Return Nothing
            Return CType(lstResources.SelectedItems(0).SubItems(2).Tag, BDEvents)
        End Get
    End Property

    ''' <summary>
    ''' Errors are logged here, so a failed reload leaves the timer running.
    ''' </summary>
    Private Sub tmrRefresh_Tick(sender As Object, e As EventArgs) Handles tmrRefresh.Tick
        Try
            DisplayResources()
        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub

    Private Sub cmdReserveNow_Click(sender As Object, e As EventArgs) Handles cmdReserveNow.Click
        Try
            If SelectedResource Is Nothing Then Return
            ' The timer is stopped before the editor opens, so this list stops reloading while
            ' that screen is open.
            tmrRefresh.Stop()
            Main.o.LoadForm.AddEditEvent(SelectedResource, Nothing, Me)
        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub

    Private Sub lstResources_ItemActivate(sender As Object, e As EventArgs) Handles lstResources.ItemActivate
        Try
            ' Activating a resource that has no event does nothing.
            If SelectedEvent Is Nothing Then Return
            tmrRefresh.Stop()
            Main.o.LoadForm.EventDetails(SelectedResource, SelectedEvent, Me)
        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub

    Private Sub cmdBack_Click(sender As Object, e As EventArgs) Handles cmdBack.Click
        Try
            ' Stopping the timer first means this form no longer reloads once the default screen
            ' is shown.
            tmrRefresh.Stop()
            ShowDefaultMainScreen(False, True, Me)
        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub

End Class
