' Form for creating or editing one event on a resource. It shows the resource name and the event's
' current values on four field buttons, and opens a child dialog for each field. Every dialog
' receives the same SelectedResource and SelectedEvent, and on OK the matching button's text is
' rebuilt from the returned value or from that event. On load, the buttons' configured captions
' are captured as default texts, and from then on a button showing its caption counts as an empty
' field. Saving checks the network, validates title and times, checks for conflicting bookings,
' stores the event through daBoard.InsertUpdateEvents and then returns to the meeting-room
' display, as Cancel does.
Imports DAEIOBoard.BasicData

Public Class frmAddEditEvent
    ''' <summary>
    ''' Captions of the four field buttons as set on load. A button still showing its caption counts
    ''' as an empty field both when a dialog is opened and when the event is saved.
    ''' </summary>
    Private m_TitleDefaultText As String
    Private m_DescriptionDefaultText As String
    Private m_DurationDefaultText As String
    Private m_PeopleDefaultText As String

    ''' <summary>
    ''' Records which field button opened the last dialog, so the dialog's result is written back to
    ''' the matching button.
    ''' </summary>
    Private m_selectedButton As Buttons
    ''' <summary>
    ''' Resource the event is booked on. It supplies the name shown in the header and the
    ''' ResourceSys used for the availability check and the save.
    ''' </summary>
    Private m_selectedResource As BDResourceStatus
    Private m_selectedEvent As BDEvents

#Region "Properties"
    Property SelectedResource As BDResourceStatus
        Get
            Return m_selectedResource
        End Get
        Set(value As BDResourceStatus)
            m_selectedResource = value
        End Set
    End Property

    ''' <summary>
    ''' Lazily creates an empty BDEvents on first read, so the getter never returns Nothing even
    ''' when no event was supplied.
    ''' </summary>
    Property SelectedEvent As BDEvents
        Get
            If (m_selectedEvent Is Nothing) Then
                m_selectedEvent = New BDEvents
            End If
            Return m_selectedEvent
        End Get
        Set(value As BDEvents)
            m_selectedEvent = value
        End Set
    End Property

#End Region

#Region "Enumerations "
    Private Enum Buttons
        None
        EventTitle
        EventDescription
        EventDuration
        EventPeople
    End Enum
#End Region

#Region " Events "

#Region "Form Events"
    Private Sub cmdCancel_Click(sender As Object, e As EventArgs) Handles cmdClose.Click
        Try
            ' Returns to the meeting-room display and clears the global reference to this form.
            ' Nothing is saved on this path.
            Call Main.o.LoadForm.MeetingRoomDisplay(Me)

            Main.AddEditEventForm = Nothing
        Catch ex As Exception
            Main.Log.WriteLine(ex)
        End Try
    End Sub

    Private Sub frmAddEditEvent_Activated(sender As Object, e As EventArgs) Handles Me.Activated

    End Sub

    Private Sub frmAddEditEvent_Load(sender As Object, e As EventArgs) Handles Me.Load
        Try
            Main.Log.WriteLine("Loading Add/Edit Event Form")
            ' Clears any leftover error text. Each click handler clears it as well, so an error
            ' message shows only until the next action.
            Me.lblError.Text = String.Empty


            Call Main.globalClass.SetControlsTransparent(Me)
            Call Main.globalClass.ResizeFormControls(Me, 16.0F)

            ' ApplySettings fills the header and button captions from configured messages. This
            ' must run before the default texts are captured below.
            Call GlobalMessages.ApplySettings(GlobalMessages.LabelMessages.ReservingResource, lblHeader, True)

            Call GlobalMessages.ApplySettings(GlobalMessages.ButtonMessages.ResourceBack, cmdClose, True)
            Call GlobalMessages.ApplySettings(GlobalMessages.ButtonMessages.ResourceReserveNow, cmdSave, True)
            Call GlobalMessages.ApplySettings(GlobalMessages.ButtonMessages.ResourceEventTitle, btnEventTitle, True)
            Call GlobalMessages.ApplySettings(GlobalMessages.ButtonMessages.ResourceEventDescription, btnEventDescription, True)
            Call GlobalMessages.ApplySettings(GlobalMessages.ButtonMessages.ResourceEventDuration, btnEventDuration, True)
            Call GlobalMessages.ApplySettings(GlobalMessages.ButtonMessages.ResourceEventPeople, btnEventPeople, True)

            ' If the close button still has the stock Back colour, it is forced to red with white
            ' text.
            If (Me.cmdClose.BackColor = Color.FromArgb(GlobalMessages.GetDefaultBackColorArgb(GlobalMessages.ButtonMessages.Back))) Then
                Me.cmdClose.BackColor = Color.Red
                Me.cmdClose.ForeColor = Color.White
            End If

            ' The defaults are captured after ApplySettings and before DisplayEventDetails, so
            ' they hold the configured captions. Capturing them later would record the event's own
            ' values as the "empty" text.
            m_TitleDefaultText = btnEventTitle.Text
            m_DescriptionDefaultText = btnEventDescription.Text
            m_DurationDefaultText = btnEventDuration.Text
            m_PeopleDefaultText = btnEventPeople.Text

            ' Resource details go first because they set the header to the Available colour, which
            ' DisplayEventDetails may then override with InUse.
            Call DisplayResourceDetails()
            Call DisplayEventDetails()

            Call Main.o.LoadForm.MainBackground(Me)

        Catch ex As Exception
            Main.Log.WriteLine(ex)
        End Try
    End Sub
#End Region

#Region "Control Events"
    Private Sub DisplayResourceDetails()
        If (SelectedResource IsNot Nothing) Then
            ' The header message carries a [Resource Name] placeholder. If the text lacks it,
            ' Replace leaves the header unchanged.
            Me.lblHeader.Text = Me.lblHeader.Text.Replace("[Resource Name]", SelectedResource.ResourceName)
            Me.lblHeader.BackColor = Color.FromArgb(GlobalMessages.GetRegistryBackColorArgb(GlobalMessages.LabelMessages.Available))
        End If
    End Sub

    Private Sub DisplayEventDetails()
        If (SelectedEvent IsNot Nothing) Then
            Try
                ' A non-zero EventSys marks an existing event, so the form switches to Update mode
                ' and fills the buttons. For zero, the configured captions stay in place.
                If (SelectedEvent.EventSys <> 0) Then
                    Me.cmdSave.Text = "Update"
                    Me.btnEventTitle.Text = SelectedEvent.EventName
                    ' An empty description keeps the default caption, which cmdSave later turns
                    ' back into an empty string.
                    If (Not String.IsNullOrEmpty(SelectedEvent.EventDescription)) Then
                        Me.btnEventDescription.Text = SelectedEvent.EventDescription
                    End If
                    ' A recurring event shows its schedule text with each sentence on its own
                    ' line, so "Every Monday. Ends later." becomes two lines. The duration button
                    ' is disabled, so the schedule cannot be changed from here.
                    If (SelectedEvent.Recurrence) Then
                        Me.btnEventDuration.Text = SelectedEvent.ScheduleDescription.Replace(". ", "." & Environment.NewLine)
                        Me.btnEventDuration.Enabled = False
                    Else
                        Me.btnEventDuration.Text = String.Format("{0} {1} - {2} {3}", SelectedEvent.StartDateTime.ToShortDateString(), SelectedEvent.StartDateTime.ToShortTimeString(), SelectedEvent.EndDateTime.ToShortDateString(), SelectedEvent.EndDateTime.ToShortTimeString())
                        Me.btnEventDuration.Enabled = True
                    End If
                    If (SelectedEvent.ContactNameString IsNot Nothing AndAlso SelectedEvent.ContactNameString.Length > 0) Then
                        ' Names are split on ";" and empty entries are dropped. With more than
                        ' seven names, the first seven are joined with "; " and the rest are
                        ' counted, so ten names give "n1; ...; n7 and 3 others". Seven or fewer
                        ' show the original string unchanged, with its own separators.
                        Dim contactNames As String() = SelectedEvent.ContactNameString.Split(New String() {";"}, StringSplitOptions.RemoveEmptyEntries)

                        If (contactNames.Length > 7) Then
                            Me.btnEventPeople.Text = String.Empty

                            For i = 0 To 6
                                If (Me.btnEventPeople.Text.Length = 0) Then
                                    Me.btnEventPeople.Text = contactNames(i)
                                Else
                                    Me.btnEventPeople.Text = String.Format("{0}; {1}", Me.btnEventPeople.Text, contactNames(i))
                                End If
                            Next

                            Me.btnEventPeople.Text = String.Format("{0} and {1} others", Me.btnEventPeople.Text, contactNames.Length - 7)
                        Else
                            Me.btnEventPeople.Text = SelectedEvent.ContactNameString
                        End If
                    End If


                    ' An event in progress recolours the header with the InUse colour, overriding
                    ' the Available colour set by DisplayResourceDetails.
                    If (SelectedEvent.Happening) Then
                        Me.lblHeader.BackColor = Color.FromArgb(GlobalMessages.GetRegistryBackColorArgb(GlobalMessages.LabelMessages.InUse))
                    End If
                End If
            Catch ex As Exception
                ' Failures are only logged. Buttons filled before the failure keep their new text.
                Main.Log.WriteLine(ex)
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Title and description share one text-entry dialog, and the clicked button's Name decides
    ''' which field is edited.
    ''' </summary>
    Private Sub button_Click(sender As Object, e As EventArgs) Handles btnEventTitle.Click,
                                                                       btnEventDescription.Click
        Try
            Me.lblError.Text = String.Empty

            Using titleForm As New frmEventTitle With {
                .SelectedResource = Me.SelectedResource,
                .SelectedEvent = Me.SelectedEvent
            }
            Select Case DirectCast(sender, Button).Name
                Case btnEventTitle.Name
                    Me.m_selectedButton = Buttons.EventTitle
                    ' The dialog receives an empty string when the button still shows its default
                    ' caption, so the caption itself is never edited as if it were a value.
                    titleForm.EventFieldValue = IIf(Me.btnEventTitle.Text = Me.m_TitleDefaultText, "", Me.btnEventTitle.Text)
                Case btnEventDescription.Name
                    Me.m_selectedButton = Buttons.EventDescription
                    titleForm.EventFieldValue = IIf(Me.btnEventDescription.Text = Me.m_DescriptionDefaultText, "", Me.btnEventDescription.Text)
                    ' Only the description path sets SelectedEventField; the title path leaves it
                    ' unset.
                    titleForm.SelectedEventField = "EventDescription"
            End Select

            If (titleForm.ShowDialog() = DialogResult.OK) Then
                Select Case Me.m_selectedButton
                    Case Buttons.EventTitle
                        ' An empty result restores the default caption, which keeps the rule that
                        ' default text means empty, as cmdSave expects.
                        Me.btnEventTitle.Text = IIf(titleForm.EventFieldValue = "", Me.m_TitleDefaultText, titleForm.EventFieldValue)
                    Case Buttons.EventDescription
                        Me.btnEventDescription.Text = IIf(titleForm.EventFieldValue = "", Me.m_DescriptionDefaultText, titleForm.EventFieldValue)
                End Select
            End If
            End Using
        Catch ex As Exception
            Main.Log.WriteLine(ex)
        End Try
    End Sub

    Private Sub btnEventDuration_Click(sender As Object, e As EventArgs) Handles btnEventDuration.Click
        Try
            Me.lblError.Text = String.Empty

            Me.m_selectedButton = Buttons.EventDuration
            ' The duration dialog gets the same SelectedEvent, and on OK the button is rebuilt
            ' from that event's start and end.
            Using _frmEventDuration As New frmEventDuration With {
                .SelectedResource = Me.SelectedResource,
                .SelectedEvent = Me.SelectedEvent
            }
            If (_frmEventDuration.ShowDialog() = DialogResult.OK) Then
                ' Comparing a DateTime with Nothing tests for DateTime.MinValue, so the text
                ' changes only when both ends have been set.
                If (Me.SelectedEvent.StartDateTime <> Nothing AndAlso Me.SelectedEvent.EndDateTime <> Nothing) Then
                    Me.btnEventDuration.Text = String.Format("{0} {1} - {2} {3}", Me.SelectedEvent.StartDateTime.ToShortDateString(), Me.SelectedEvent.StartDateTime.ToShortTimeString(), Me.SelectedEvent.EndDateTime.ToShortDateString(), Me.SelectedEvent.EndDateTime.ToShortTimeString())
                End If
            End If
            End Using
        Catch ex As Exception
            Main.Log.WriteLine(ex)
        End Try
    End Sub

    Private Sub btnEventPeople_Click(sender As Object, e As EventArgs) Handles btnEventPeople.Click
        Try
            Me.lblError.Text = String.Empty
            Me.m_selectedButton = Buttons.EventPeople
            Using _frmEventPeople As New frmEventPeople With {
                .SelectedResource = Me.SelectedResource,
                .SelectedEvent = Me.SelectedEvent
            }
            If (_frmEventPeople.ShowDialog() = DialogResult.OK) Then
                ' The text is first set to the raw contact string, then shortened by the same
                ' seven-name rule as in DisplayEventDetails. For example, eight names yield the
                ' first seven plus "and 1 others".
                Me.btnEventPeople.Text = Me.SelectedEvent.ContactNameString
                If (Me.SelectedEvent.ContactNameString.Length > 0) Then
                    Dim contactNames As String() = Me.SelectedEvent.ContactNameString.Split(New String() {";"}, StringSplitOptions.RemoveEmptyEntries)

                    If (contactNames.Length > 7) Then
                        Me.btnEventPeople.Text = String.Empty

                        For i = 0 To 6
                            If (Me.btnEventPeople.Text.Length = 0) Then
                                Me.btnEventPeople.Text = contactNames(i)
                            Else
                                Me.btnEventPeople.Text = String.Format("{0}; {1}", Me.btnEventPeople.Text, contactNames(i))
                            End If
                        Next

                        Me.btnEventPeople.Text = String.Format("{0} and {1} others", Me.btnEventPeople.Text, contactNames.Length - 7)
                    Else
                        Me.btnEventPeople.Text = Me.SelectedEvent.ContactNameString
                    End If
                End If

                ' A blank or whitespace-only result falls back to the default caption.
                If (Me.btnEventPeople.Text.Trim.Length = 0) Then
                    Me.btnEventPeople.Text = Me.m_PeopleDefaultText
                End If
            End If
            End Using
        Catch ex As Exception
            Main.Log.WriteLine(ex)
        End Try
    End Sub

    Private Sub cmdSave_Click(sender As Object, e As EventArgs) Handles cmdSave.Click
        Try
            Dim isNetworkOk As Boolean = False

            ' The network is probed only when no interruption is already flagged. While the flag
            ' is set, isNetworkOk stays False and nothing is saved.
            If (Not g_ConnectionInteruption) Then
                Dim netCheckResult = daBoard.CheckNetwork_Async(g_LoadAsyncTimeout)

                ' CheckNetwork_Async signals success by returning Nothing. Any other value is
                ' logged below as the failure detail.
                isNetworkOk = netCheckResult Is Nothing

                If (Not isNetworkOk) Then
                    ' On failure, the offline-cache timer is scheduled to fire once after
                    ' g_CheckConnectionInterval, since a period of -1 disables repeats, and the
                    ' global interruption flag is raised.
                    MainScreenForm.tmrOfflineCacheCheck.Change(g_CheckConnectionInterval, -1L)

                    g_ConnectionInteruption = True
                    Log.WriteLine($"[{DateTime.Now.ToString}]Connection error: Failed netCheck at AddEditEvent Save")
                    Log.WriteLine(netCheckResult)
                End If
            End If

            If (isNetworkOk) Then
                ' Buttons still showing their default captions are saved as empty strings.
                Dim _eventTitle As String = IIf(btnEventTitle.Text = Me.m_TitleDefaultText, "", btnEventTitle.Text)
                Dim _eventDescription As String = IIf(btnEventDescription.Text = Me.m_DescriptionDefaultText, "", btnEventDescription.Text)

                ' Validation failures write a message to lblError and exit before navigation, so
                ' the form stays open for correction.
                If (String.IsNullOrEmpty(_eventTitle)) Then
                    Call GlobalMessages.ApplySettings(GlobalMessages.LabelMessages.PleaseEnterEventTitle, Me.lblError, True)
                    Exit Sub
                End If

                ' Either end left at DateTime.MinValue means no duration has been chosen yet.
                If (SelectedEvent.StartDateTime = Nothing OrElse SelectedEvent.EndDateTime = Nothing) Then
                    Call GlobalMessages.ApplySettings(GlobalMessages.LabelMessages.PleaseEnterEventHowLong, Me.lblError, True)
                    Exit Sub
                End If

                ' Any row in the first returned table counts as a conflicting booking for this
                ' resource in the chosen span. A Nothing result is treated as available. The
                ' event's own EventSys is passed along with the span.
                Dim existingEvents As DataSet = daBoard.CheckResourceAvailability(g_OrganizationSys, SelectedEvent.EventSys, SelectedEvent.StartDateTime, SelectedEvent.EndDateTime, SelectedResource.ResourceSys)
                If (existingEvents IsNot Nothing) Then
                    If (existingEvents.Tables(0).Rows.Count > 0) Then
                        Call GlobalMessages.ApplySettings(GlobalMessages.LabelMessages.ResourceUnavailable, Me.lblError, True)
                        Exit Sub
                    End If
                End If

                'Reserve now button
                'Reserve kiosk doesn't match a46 host behaviro (for the former unreserve kiosk should be #1 and this one should be 2)
                Dim eiobKioskId As Integer = 1
                Dim modifierContactSys As Integer? = Nothing
                Dim modifierUserSys As Integer? = Nothing

                If (g_adminUser IsNot Nothing) Then
                    modifierContactSys = g_adminUser.ContactSys
                    modifierUserSys = g_adminUser.UserSys
                End If

                ' Existing events use kiosk id 2 and new ones use 1. The modifier defaults to the
                ' admin user. The current user replaces it only when the matching edit or
                ' reservation feature requires authentication and that user's id is positive, and
                ' each of the two ids is replaced separately.
                If (SelectedEvent.EventSys <> 0) Then
                    eiobKioskId = 2 'it affects only inserts, and updates
                    If (g_ResourceEventEditEnabled AndAlso g_ResourceEventEditReqAuth) Then
                        If (Main.o.CurrentUser.ContactSys > 0) Then
                            modifierContactSys = CType(Main.o.CurrentUser.ContactSys, Integer)
                        End If

                        If (Main.o.CurrentUser.UserSys > 0) Then
                            modifierUserSys = CType(Main.o.CurrentUser.UserSys, Integer)
                        End If
                    End If
                ElseIf (g_ResourceReservationEnabled AndAlso g_ResourceReservationReqAuth) Then
                    If (Main.o.CurrentUser.ContactSys > 0) Then
                        modifierContactSys = CType(Main.o.CurrentUser.ContactSys, Integer)
                    End If

                    If (Main.o.CurrentUser.UserSys > 0) Then
                        modifierUserSys = CType(Main.o.CurrentUser.UserSys, Integer)
                    End If
                End If

                ' An event with no resource keys yet gets the selected resource's key, so the
                ' saved event is tied to this resource.
                If (String.IsNullOrEmpty(SelectedEvent.ResourceSysString)) Then
                    SelectedEvent.ResourceSysString = SelectedResource.ResourceSys
                End If
                ' All other fields come straight from SelectedEvent as the child dialogs left it,
                ' and the schedule summary is regenerated at save time.
                daBoard.InsertUpdateEvents(eiobKioskId,
                                            SelectedEvent.EventSys,
                                            g_OrganizationSys,
                                            _eventTitle,
                                            _eventDescription,
                                            SelectedEvent.StartDateTime,
                                            SelectedEvent.EndDateTime,
                                            modifierUserSys,
                                            modifierContactSys,
                                            SelectedEvent.AllDay,
                                            SelectedEvent.ExcludeMe,
                                            SelectedEvent.AddFutureStatus,
                                            SelectedEvent.MeOnly,
                                            SelectedEvent.FutureStatus,
                                            SelectedEvent.AutoReturnStatus,
                                            SelectedEvent.FutureStatusMessage,
                                            SelectedEvent.PrivateNote,
                                            SelectedEvent.EmailNote,
                                            SelectedEvent.AutoAccept,
                                            SelectedEvent.ResourceSysString,
                                            SelectedEvent.ContactSysString,
                                            SelectedEvent.AccountSys,
                                            SelectedEvent.LocationSys,
                                            SelectedEvent.Recurrence,
                                            SelectedEvent.RecurringTypeSys,
                                            SelectedEvent.RunOnceLaunchDateTime,
                                            SelectedEvent.DailyFrequencyTypeSys,
                                            SelectedEvent.DurationStartDate,
                                            SelectedEvent.DurationEndDate,
                                            SelectedEvent.DailyStartTime,
                                            SelectedEvent.DailyEndTime,
                                            SelectedEvent.DailyOccursOnceTime,
                                            SelectedEvent.DailyOccursEvery,
                                            SelectedEvent.RecursEveryPeriod,
                                            SelectedEvent.SelectedDayCode,
                                            SelectedEvent.MonthlyDay,
                                            SelectedEvent.MonthlyFrequencyTypeSys,
                                            SelectedEvent.MonthlyWeekOrderSys,
                                            SelectedEvent.OccurrenceDurationInSeconds,
                                            SelectedEvent.GenerateScheduleSummary())
            End If

            ' This is reached after a save and also when the network check failed, in which case
            ' nothing was saved. The validation exits above skip it.
            Call Main.o.LoadForm.MeetingRoomDisplay(Me)

            Main.AddEditEventForm = Nothing

        Catch ex As Exception
            Main.Log.WriteLine(ex)
        End Try
    End Sub

    Private Sub btnEvent_Paint(sender As Object, e As PaintEventArgs) Handles btnEventTitle.Paint,
                                                                        btnEventDescription.Paint,
                                                                        btnEventDuration.Paint,
                                                                        btnEventPeople.Paint
        ' Shared Paint handler for the four field buttons. The cast assumes every wired sender is
        ' a Button.
        Dim b = DirectCast(sender, Button)

        ' Create a brush using the button's colors.
        Using brush As New SolidBrush(b.BackColor)
            ' Create a brush for the text using the button's ForeColor property.
            Using foreBrush As Brush = New SolidBrush(CType(IIf(b.Enabled, b.ForeColor, SystemColors.GrayText), Color))
                Dim sf = New StringFormat()
                ' Align text with middle.
                sf.LineAlignment = StringAlignment.Center
            End Using
        End Using
    End Sub

    Private Sub frmAddEditEvent_TextChanged(sender As Object, e As EventArgs) Handles Me.TextChanged

    End Sub
#End Region

#End Region


End Class
