' A dialog for choosing how long a reservation event on a resource lasts. The caller sets
' SelectedResource and SelectedEvent before showing it. Load styles the controls, puts the
' resource name into the header and shows the event's current times. The quick-duration buttons
' and the frmEventTime pickers write straight into SelectedEvent, so the caller reads the chosen
' times from that same object. OK returns DialogResult.OK only when an end time exists and comes
' after the start.
#Region "Imports"

Imports DAEIOBoard.BasicData
Imports System.Text
Imports System.Globalization
Imports DAEIOBoard

#End Region

Public Class frmEventDuration

#Region "Declarations"

    ''' <summary>
    ''' Both fields must be set before the form loads, because the display, duration and OK handlers
    ''' read the event's times from them.
    ''' </summary>
    Private m_selectedResource As BDResourceStatus
    Private m_selectedEvent As BDEvents

#End Region

    Public Property SelectedResource() As BDResourceStatus
        Get
            Return m_selectedResource
        End Get
        Set(ByVal value As BDResourceStatus)
            m_selectedResource = value
        End Set
    End Property

    Public Property SelectedEvent() As BDEvents
        Get
            Return m_selectedEvent
        End Get
        Set(ByVal value As BDEvents)
            m_selectedEvent = value
        End Set
    End Property

    ''' <summary>
    ''' Handles cmdClose, the Back button. Closing with Cancel does not undo times already written
    ''' into SelectedEvent by the other handlers.
    ''' </summary>
    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdClose.Click
        Try

            DialogResult = Windows.Forms.DialogResult.Cancel

        Catch ex As Exception
            Main.Log.WriteLine(ex)
        End Try
    End Sub

    Private Sub frmEventDuration_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Activated

    End Sub

    Private Sub frmEventDuration_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try

            Main.Log.WriteLine("Loading Resource Selection Form")

            lblError.Text = String.Empty

            Main.globalClass.ResizeFormControls(Me, 16)

            GlobalMessages.ApplySettings(GlobalMessages.LabelMessages.ReservingResourceEventHowLong, lblHeader, True)

            GlobalMessages.ApplySettings(GlobalMessages.LabelMessages.ReservingResourceEventReservedFromlLabel, lblReservedFrom, True)

            GlobalMessages.ApplySettings(GlobalMessages.LabelMessages.ReservingResourceEventReservedUntilLabel, lblReservedUntil, True)

            GlobalMessages.ApplySettings(GlobalMessages.ButtonMessages.ReservingResourceEventReservedUntilField, btnReservedUntil, True)

            GlobalMessages.ApplySettings(GlobalMessages.ButtonMessages.ReservingResourceEventReservedFromField, btnReservedFrom, True)

            GlobalMessages.ApplySettings(GlobalMessages.ButtonMessages.ResourceEvent30Minutes, cmd30Minutes, True)

            GlobalMessages.ApplySettings(GlobalMessages.ButtonMessages.ResourceEvent1Hour, cmd1Hour, True)

            GlobalMessages.ApplySettings(GlobalMessages.ButtonMessages.ResourceOK, cmdOk, True)

            GlobalMessages.ApplySettings(GlobalMessages.ButtonMessages.ResourceBack, cmdClose, True)

            ' The button is repainted red only when ApplySettings left it at the default Back
            ' colour, so a configured colour is kept.
            If cmdClose.BackColor = Color.FromArgb(GlobalMessages.GetDefaultBackColorArgb(GlobalMessages.ButtonMessages.Back)) Then
                cmdClose.BackColor = Color.Red
                cmdClose.ForeColor = Color.White
            End If

            ' Likewise, OK turns green only while it still has the default OK back colour.
            If cmdOk.BackColor = Color.FromArgb(GlobalMessages.GetDefaultBackColorArgb(GlobalMessages.ButtonMessages.OK)) Then
                cmdOk.BackColor = Color.FromArgb(0, 176, 80)
                cmdOk.ForeColor = Color.White
            End If

            ' This must run after the header settings are applied, because it replaces the
            ' "[Resource Name]" placeholder in the text those settings supply.
            DisplayResourceDetails()

            DisplayEventDetails()

        Catch ex As Exception
            Main.Log.WriteLine(ex)
        End Try
    End Sub

    Private Sub DisplayResourceDetails()

        If Not SelectedResource Is Nothing Then

            lblHeader.Text = lblHeader.Text.Replace("[Resource Name]", SelectedResource.ResourceName)

            ' The header is coloured with the in-use colour while the event is happening, and with
            ' the available colour otherwise.
            If SelectedEvent.Happening Then

                lblHeader.BackColor = Color.FromArgb(GlobalMessages.GetRegistryBackColorArgb(GlobalMessages.LabelMessages.InUse))

            Else

                lblHeader.BackColor = Color.FromArgb(GlobalMessages.GetRegistryBackColorArgb(GlobalMessages.LabelMessages.Available))

            End If

        End If


    End Sub

    Private Sub DisplayEventDetails()

        If Not SelectedEvent Is Nothing Then

            ' The settings are reapplied so the button starts from its configured look before its
            ' text is overwritten with the start date.
            GlobalMessages.ApplySettings(GlobalMessages.ButtonMessages.ReservingResourceEventReservedFromField, btnReservedFrom, True)

            ' Date.MinValue marks an unset time. The start defaults to the current moment, so the
            ' duration buttons have a base and the button reads "Now".
            If SelectedEvent.StartDateTime = Date.MinValue Then

                SelectedEvent.StartDateTime = DateTime.Now()

            End If

            btnReservedFrom.Text = FormatDisplayedDate(SelectedEvent.StartDateTime)

            ' With no end chosen yet, the until button keeps the configured text from Load.
            If SelectedEvent.EndDateTime <> Date.MinValue Then

                btnReservedUntil.Text = FormatDisplayedDate(SelectedEvent.EndDateTime)

            End If

        End If

    End Sub

    ''' <summary>
    ''' Returns "Now" for a time 0 to 1 minute in the past. Otherwise it returns "Today", "Tomorrow"
    ''' or the short date, followed by the short time. For example, 30 seconds ago gives "Now", but
    ''' 30 seconds ahead gives "Today" and the time, because the difference is negative. Nothing or
    ''' DBNull gives an empty string.
    ''' </summary>
    Private Function FormatDisplayedDate(ByVal obj As Object) As String
        If (IsNothing(obj) OrElse IsDBNull(obj)) Then
            Return String.Empty
        Else
            Dim result As StringBuilder = New StringBuilder()
            Dim format As DateTimeFormatInfo = CultureInfo.CurrentCulture.DateTimeFormat
            Dim date1 As DateTime = Convert.ToDateTime(obj)
            If (DateTime.Now.Subtract(date1).TotalMinutes < 1) AndAlso (DateTime.Now.Subtract(date1).TotalMinutes >= 0) Then
                result.Append("Now")
            Else
                If date1.Date = Date.Today Then
                    result.Append("Today")
                ElseIf date1.Date = Date.Today.AddDays(1) Then
                    result.Append("Tomorrow")
                Else
                    result.Append(date1.ToShortDateString)
                End If

                result.Append(" " + date1.ToShortTimeString())
            End If

            Return result.ToString().Trim()
        End If
    End Function

    Private Sub cmdOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOk.Click
        Try
            ' A missing end is checked before the range, so each case shows its own message. The
            ' dialog stays open in both cases.
            If SelectedEvent.EndDateTime = Date.MinValue Then
                GlobalMessages.ApplySettings(GlobalMessages.LabelMessages.PleaseEnterEventHowLong, lblError, True)
                Exit Sub
            ElseIf SelectedEvent.EndDateTime <= SelectedEvent.StartDateTime Then
                GlobalMessages.ApplySettings(GlobalMessages.LabelMessages.PleaseEnterValidDateRange, lblError, True)
                Exit Sub
            Else

                DialogResult = Windows.Forms.DialogResult.OK
            End If

        Catch ex As Exception
            Main.Log.WriteLine(ex)
        End Try
    End Sub

    Private Sub cmd30Minutes_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmd30Minutes.Click
        Try

            lblError.Text = String.Empty

            ' The end lands on a quarter hour, 19 to 33 minutes after the start. Seconds are kept.
            ' For example, a start of 10:20 falls in the 12–26 band, so 45 − 20 = 25 minutes gives
            ' 10:45. A start of 10:58 gives 90 − 58 = 32 minutes, so 11:30.
            Dim lMinute As Integer = SelectedEvent.StartDateTime.Minute
            If lMinute < 12 Then
                SelectedEvent.EndDateTime = SelectedEvent.StartDateTime.AddMinutes(30 - lMinute)
            ElseIf lMinute >= 12 AndAlso lMinute < 27 Then
                SelectedEvent.EndDateTime = SelectedEvent.StartDateTime.AddMinutes(45 - lMinute)
            ElseIf lMinute >= 27 AndAlso lMinute < 42 Then
                SelectedEvent.EndDateTime = SelectedEvent.StartDateTime.AddMinutes(60 - lMinute)
            ElseIf lMinute >= 42 AndAlso lMinute < 57 Then
                SelectedEvent.EndDateTime = SelectedEvent.StartDateTime.AddMinutes(75 - lMinute)
            Else
                SelectedEvent.EndDateTime = SelectedEvent.StartDateTime.AddMinutes(90 - lMinute)

            End If

            btnReservedUntil.Text = FormatDisplayedDate(SelectedEvent.EndDateTime)

        Catch ex As Exception
            Main.Log.WriteLine(ex)
        End Try
    End Sub

    Private Sub cmd1Hour_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmd1Hour.Click
        Try

            lblError.Text = String.Empty

            ' The bands match the 30-minute button shifted by an hour, giving 49 to 63 minutes.
            ' For example, a start of 10:05 gives 60 − 5 = 55 minutes, so 11:00. A start of 10:30
            ' gives 90 − 30 = 60 minutes, so 11:30.
            Dim lMinute As Integer = SelectedEvent.StartDateTime.Minute
            If lMinute < 12 Then
                SelectedEvent.EndDateTime = SelectedEvent.StartDateTime.AddMinutes(60 - lMinute)
            ElseIf lMinute >= 12 AndAlso lMinute < 27 Then
                SelectedEvent.EndDateTime = SelectedEvent.StartDateTime.AddMinutes(75 - lMinute)
            ElseIf lMinute >= 27 AndAlso lMinute < 42 Then
                SelectedEvent.EndDateTime = SelectedEvent.StartDateTime.AddMinutes(90 - lMinute)
            ElseIf lMinute >= 42 AndAlso lMinute < 57 Then
                SelectedEvent.EndDateTime = SelectedEvent.StartDateTime.AddMinutes(105 - lMinute)
            Else
                SelectedEvent.EndDateTime = SelectedEvent.StartDateTime.AddMinutes(120 - lMinute)

            End If

            btnReservedUntil.Text = FormatDisplayedDate(SelectedEvent.EndDateTime)

        Catch ex As Exception
            Main.Log.WriteLine(ex)
        End Try
    End Sub

    Private Sub btnReservedFrom_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnReservedFrom.Click
        Try

            lblError.Text = String.Empty

            ' frmEventTime uses EventStartDateTime as both its input and its result. ReservedFrom
            ' tells it which end of the reservation is being edited. Changing the start here
            ' leaves any end time as it is, and the OK handler checks the range later.
            Dim lform As New frmEventTime
            lform.SelectedResource = SelectedResource
            lform.SelectedEvent = SelectedEvent
            lform.EventStartDateTime = SelectedEvent.StartDateTime
            lform.ReservedFrom = True
            If lform.ShowDialog() = DialogResult.OK Then

                SelectedEvent.StartDateTime = lform.EventStartDateTime

                btnReservedFrom.Text = FormatDisplayedDate(SelectedEvent.StartDateTime)

            End If

        Catch ex As Exception
            Main.Log.WriteLine(ex)
        End Try
    End Sub

    Private Sub btnReservedUntil_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnReservedUntil.Click
        Try

            lblError.Text = String.Empty

            Dim lform As New frmEventTime
            lform.SelectedResource = SelectedResource
            lform.SelectedEvent = SelectedEvent
            ' The end time is passed through the same EventStartDateTime property, with
            ' ReservedFrom set to False. If the picker is cancelled, the event keeps its previous
            ' end time.
            lform.EventStartDateTime = SelectedEvent.EndDateTime
            lform.ReservedFrom = False
            If lform.ShowDialog() = DialogResult.OK Then

                SelectedEvent.EndDateTime = lform.EventStartDateTime

                btnReservedUntil.Text = FormatDisplayedDate(SelectedEvent.EndDateTime)

            End If

        Catch ex As Exception
            Main.Log.WriteLine(ex)
        End Try
    End Sub

End Class
