' Shows the details of one scheduled event for a resource in a read-only grid, under a title label
' that names the resource or the event. Callers set SelectedResource and SelectedEvent before the
' form loads. The Load handler styles the controls first, then DisplayResourceDetails and
' DisplayEventDetails fill the title and the grid from those two properties. Close and Edit hand
' control back through Main.o.LoadForm and clear the shared Main.EventDetailsForm field.
Imports DAEIOBoard.BasicData

Public Class frmEventDetails


    ''' <summary>
    ''' Property value for property 'SelectedResource'.
    ''' </summary>
    Private m_selectedResource As BDResourceStatus

    ''' <summary>
    ''' Identifies which is the resource that user has selected.
    ''' </summary>
    Public Property SelectedResource As BDResourceStatus
        Get
            Return Me.m_selectedResource
        End Get
        Set
            Me.m_selectedResource = value
        End Set
    End Property

    ''' <summary>
    ''' Property value for property 'SelectedEvent'.
    ''' </summary>
    Private m_selectedEvent As BDEvents

    ''' <summary>
    ''' Gets or sets the selected event.
    ''' </summary>
    Public Property SelectedEvent As BDEvents
        Get
            Return Me.m_selectedEvent
        End Get
        Set
            Me.m_selectedEvent = value
        End Set
    End Property

    ''' <summary>
    ''' Takes the user back to Resource Scheduler screen with the meeting room display.
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Private Sub cmdCancel_Click(sender As Object, e As System.EventArgs) Handles cmdClose.Click
        Try
            ' Control goes back to the meeting room screen with this form passed in.
            ' EventDetailsForm is cleared only after that call returns, so if the call throws, the
            ' field stays set and the exception is just logged.
            Main.o.LoadForm.MeetingRoomDisplay(Me)

            Main.EventDetailsForm = Nothing
        Catch ex As Exception
            Main.Log.WriteLine(ex)
        End Try
    End Sub

    Private Sub frmEventDetails_Activated(sender As Object, e As EventArgs) Handles Me.Activated

    End Sub

    Private Sub frmEventDetails_Load(sender As Object, e As EventArgs) Handles Me.Load
        Try
            Main.Log.WriteLine("Loading Resource Selection Form")
            Main.globalClass.ResizeFormControls(Me, 16.0F)
            GlobalMessages.ApplySettings(GlobalMessages.LabelMessages.ResourceName, Me.lblTitle, False)
            GlobalMessages.ApplySettings(GlobalMessages.ButtonMessages.ResourceBack, Me.cmdClose, True)

            GlobalMessages.ApplySettings(GlobalMessages.ButtonMessages.ResourceEdit, Me.cmdEdit, True)

            ' The Back button turns red with white text only when ApplySettings left it on the
            ' default back colour for the Back message, so any other configured colour is kept.
            If Me.cmdClose.BackColor = Color.FromArgb(GlobalMessages.GetDefaultBackColorArgb(GlobalMessages.ButtonMessages.Back)) Then
                Me.cmdClose.BackColor = Color.Red
                Me.cmdClose.ForeColor = Color.White
            End If

            If Me.cmdEdit.BackColor = Color.FromArgb(GlobalMessages.GetDefaultBackColorArgb(GlobalMessages.ButtonMessages.Edit)) Then
                ' Edit follows the same rule, but its fallback colour is green (0, 176, 80).
                Me.cmdEdit.BackColor = Color.FromArgb(0, 176, 80)
                Me.cmdEdit.ForeColor = Color.White
            End If

            GlobalMessages.ApplySettings(GlobalMessages.LabelMessages.ResourceEvent, Me.dgvProperties.DefaultCellStyle)

            ' The Edit button is shown only when the global event-edit flag is on.
            Me.cmdEdit.Visible = Main.g_ResourceEventEditEnabled

            ' Order matters here. DisplayEventDetails runs second and replaces the title text set
            ' from the resource. Its InUse colour replaces the Available colour only when the
            ' event is happening.
            Me.DisplayResourceDetails()
            Me.DisplayEventDetails()
            Main.o.LoadForm.MainBackground(Me)
        Catch ex As Exception
            Main.Log.WriteLine(ex)
        End Try
    End Sub

    Public Sub CloseForm()
        Me.Close()
        Main.EventDetailsForm = Nothing
    End Sub


    Private Sub DisplayResourceDetails()
        If Me.SelectedResource IsNot Nothing Then
            ' The "[Resource Name]" placeholder comes from the ResourceName label message applied
            ' in Load. If the text has no placeholder, Replace leaves it unchanged.
            Me.lblTitle.Text = Me.lblTitle.Text.Replace("[Resource Name]", Me.SelectedResource.ResourceName)
            Me.lblTitle.BackColor = Color.FromArgb(GlobalMessages.GetRegistryBackColorArgb(GlobalMessages.LabelMessages.Available))
        End If
    End Sub

    Private Sub DisplayEventDetails()
        Dim rowIdx As Integer

        If Me.SelectedEvent IsNot Nothing Then
            ' The title becomes the event name alone. The resource name written earlier is
            ' dropped, and the Available back colour stays unless the event is happening.
            Me.lblTitle.Text = Me.SelectedEvent.EventName
            If Me.SelectedEvent.Happening Then Me.lblTitle.BackColor = Color.FromArgb(GlobalMessages.GetRegistryBackColorArgb(GlobalMessages.LabelMessages.InUse))

            ' ResumeLayout in the Finally block pairs with this call, so layout resumes even if
            ' adding a row throws.
            Me.dgvProperties.SuspendLayout()

            Try
                Me.dgvProperties.Rows.Clear()

                ' A recurring event gets one summary row in place of the start and end rows.
                If Me.SelectedEvent.Recurrence Then
                    rowIdx = Me.dgvProperties.Rows.Add("Recurrent Event Summary: ", Me.SelectedEvent.GenerateScheduleSummary())
                Else
                    rowIdx = Me.dgvProperties.Rows.Add("Start Date: ", String.Format("{0} {1}", Me.SelectedEvent.StartDateTime.ToShortDateString, Me.SelectedEvent.StartDateTime.ToShortTimeString))
                    rowIdx = Me.dgvProperties.Rows.Add("End Date: ", String.Format("{0} {1}", Me.SelectedEvent.EndDateTime.ToShortDateString, Me.SelectedEvent.EndDateTime.ToShortTimeString))
                End If

                rowIdx = Me.dgvProperties.Rows.Add("Created By: ", Me.SelectedEvent.ContactName)
                rowIdx = Me.dgvProperties.Rows.Add("Description: ", Me.SelectedEvent.EventDescription)
                If Not String.IsNullOrWhiteSpace(Me.SelectedEvent.ResourceNameString) Then
                    ' Names separated by "; " are put on separate lines of one cell, so "Room A;
                    ' Room B" becomes two lines, and AutoResizeRows later makes the row tall
                    ' enough. Empty or whitespace strings are added as they are.
                    rowIdx = Me.dgvProperties.Rows.Add("Resources: ", Me.SelectedEvent.ResourceNameString.Replace("; ", vbCrLf))
                Else
                    rowIdx = Me.dgvProperties.Rows.Add("Resources: ", Me.SelectedEvent.ResourceNameString)
                End If
                If Not String.IsNullOrWhiteSpace(Me.SelectedEvent.ContactNameString) Then
                    rowIdx = Me.dgvProperties.Rows.Add("Contacts: ", Me.SelectedEvent.ContactNameString.Replace("; ", vbCrLf))
                Else
                    rowIdx = Me.dgvProperties.Rows.Add("Contacts: ", Me.SelectedEvent.ContactNameString)
                End If
                ' The future status, return status, location and customer rows appear only when
                ' AddFutureStatus is anything other than False.
                If Me.SelectedEvent.AddFutureStatus <> GlobalMessages.eFutureTrue.False Then
                    rowIdx = Me.dgvProperties.Rows.Add("Future Status: ", Me.SelectedEvent.FutureStatus1)
                    If Not String.IsNullOrWhiteSpace(Me.SelectedEvent.FutureStatusColor) Then
                        ' The value cell is tinted with the stored colour string, parsed by
                        ' ParseColor with White given as the second argument.
                        Me.dgvProperties.Rows(rowIdx).Cells(Me.colValue.Index).Style.BackColor = HelperLibrary.ExtendedGraphics.ParseColor(Me.SelectedEvent.FutureStatusColor, Color.White)
                    End If

                    ' True shows a placeholder meaning the previous status returns. Any other
                    ' value above False shows the named status with its colour. Anything else adds
                    ' a blank row.
                    If Me.SelectedEvent.AutoReturnStatus = GlobalMessages.eAutoReturnStatus.[True] Then
                        rowIdx = Me.dgvProperties.Rows.Add("Return Status: ", "[Previous Status]")
                    ElseIf Me.SelectedEvent.AutoReturnStatus > GlobalMessages.eAutoReturnStatus.[False] Then
                        rowIdx = Me.dgvProperties.Rows.Add("Return Status: ", Me.SelectedEvent.AutoReturnStatus1)

                        If Not String.IsNullOrWhiteSpace(Me.SelectedEvent.AutoReturnStatusColor) Then
                            Me.dgvProperties.Rows(rowIdx).Cells(Me.colValue.Index).Style.BackColor = HelperLibrary.ExtendedGraphics.ParseColor(Me.SelectedEvent.AutoReturnStatusColor, Color.White)
                        End If
                    Else
                        rowIdx = Me.dgvProperties.Rows.Add("Return Status: ", "")
                    End If

                    If Not String.IsNullOrWhiteSpace(Me.SelectedEvent.LocationName) Then rowIdx = Me.dgvProperties.Rows.Add("Location: ", Me.SelectedEvent.LocationName)
                    If Not String.IsNullOrWhiteSpace(Me.SelectedEvent.AccountName) Then rowIdx = Me.dgvProperties.Rows.Add("Customer: ", Me.SelectedEvent.AccountName)
                End If

                Me.dgvProperties.AutoResizeRows()

                ' The height starts at 4 pixels and each row's height is added to it. For example,
                ' three rows of 22 give 70. The height is then raised to at least the panel's
                ' height, so the grid always fills pnlGrid.
                Me.dgvProperties.Height = 4

                For Each row As DataGridViewRow In Me.dgvProperties.Rows
                    Me.dgvProperties.Height += row.Height
                Next

                If Me.dgvProperties.Height < Me.pnlGrid.Height Then Me.dgvProperties.Height = Me.pnlGrid.Height
            Finally
                Me.dgvProperties.ResumeLayout()

                ' Focus is set after layout resumes, so it runs even when filling the grid fails.
                Me.dgvProperties.Focus()
            End Try
        End If
    End Sub


    Private Sub dgvProperties_SelectionChanged(sender As Object, e As EventArgs) Handles dgvProperties.SelectionChanged
        Try
            ' Any selection is cleared as soon as it appears, which keeps the grid display-only.
            ' ClearSelection raises this event again, but the count is then zero, so it stops
            ' there.
            If Me.dgvProperties.SelectedRows.Count > 0 Then Me.dgvProperties.ClearSelection()
        Catch ex As Exception
            Main.Log.WriteLine(ex)
        End Try
    End Sub

    Private Sub cmdUpdate_Click(sender As Object, e As EventArgs) Handles cmdEdit.Click
        Try
            ' Editing needs a resource. Without one, the click does nothing.
            If Me.SelectedResource Is Nothing Then Exit Sub

            ' When authorisation is required, the login screen is loaded and the resource and
            ' event are stored on CurrentResource, flagged as an edit in process. EventDetailsForm
            ' is not cleared in this branch.
            If Main.g_ResourceEventEditReqAuth Then
                Main.o.LoadForm.EmployeeLoginResourceScheduling()
                Main.o.CurrentResource.ResourceEventEditInProcess = True
                Main.o.CurrentResource.SelectedResource = Me.SelectedResource
                Main.o.CurrentResource.SelectedEvent = Me.SelectedEvent
            Else
                ' The backing field is passed here, which holds the same value as SelectedEvent.
                Main.o.LoadForm.AddEditEvent(Me.SelectedResource, Me.m_selectedEvent, Me)
                Main.EventDetailsForm = Nothing
            End If
        Catch ex As Exception
            Main.Log.WriteLine(ex)
        End Try
    End Sub


End Class
