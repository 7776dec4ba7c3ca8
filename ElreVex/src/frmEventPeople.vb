' Lets the user choose people from the organization's user list as contacts for a selected event,
' and writes that choice back onto the event. On load the form styles its header and buttons,
' starts a background worker that runs a stored procedure for the organization's user statuses,
' and fills the header from the selected resource. When the worker completes, the grid gets one
' row per returned user, each tagged with its DataRow. Rows whose ContactSys already appears in
' the event's ContactSysString are preselected. OK joins the selected rows into
' semicolon-separated ID and name strings on the event, so SelectedEvent must be set before the
' form is shown.
Imports DAEIOBoard.BasicData

Public Class frmEventPeople
    Private m_selectedResource As BDResourceStatus

    Private m_selectedEvent As BDEvents

    Public Property SelectedResource As BDResourceStatus
        Get
            Return m_selectedResource
        End Get
        Set(value As BDResourceStatus)
            m_selectedResource = value
        End Set
    End Property

    Public Property SelectedEvent As BDEvents
        Get
            Return m_selectedEvent
        End Get
        Set(value As BDEvents)
            m_selectedEvent = value
        End Set
    End Property

    Private Sub frmEventPeople_Activated(sender As Object, e As EventArgs) Handles Me.Activated

    End Sub

    Private Sub frmEventPeople_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            Main.Log.WriteLine("Loading Resource Selection Form")

            'Resize form
            Main.globalClass.ResizeFormControls(Me, 16.0F)

            GlobalMessages.ApplySettings(GlobalMessages.LabelMessages.ReservingResourceEventSelectPeople, Me.lblHeader, True)

            GlobalMessages.ApplySettings(GlobalMessages.ButtonMessages.ResourceOK, Me.cmdOK, True)
            GlobalMessages.ApplySettings(GlobalMessages.ButtonMessages.ResourceBack, Me.cmdCancel, True)

            ' The button is recolored only while its back color still equals the default back
            ' color for the Back message, so any other configured color is kept.
            If Me.cmdCancel.BackColor = Color.FromArgb(GlobalMessages.GetDefaultBackColorArgb(GlobalMessages.ButtonMessages.Back)) Then
                Me.cmdCancel.BackColor = Color.Red
                Me.cmdCancel.ForeColor = Color.White
            End If

            If Me.cmdOK.BackColor = Color.FromArgb(GlobalMessages.GetDefaultBackColorArgb(GlobalMessages.ButtonMessages.OK)) Then
                Me.cmdOK.BackColor = Color.FromArgb(0, 176, 80)
                Me.cmdOK.ForeColor = Color.White
            End If

            ' The grid is not filled here; the worker's completion handler fills it once the data
            ' arrives.
            bWorker.RunWorkerAsync()

            DisplayResourceDetails()

            Me.gridViewUsers.RowTemplate.Height = 64
            GlobalMessages.ApplySettings(GlobalMessages.LabelMessages.ResourceGridRow, Me.gridViewUsers.RowsDefaultCellStyle)
            Me.gridViewUsers.RowsDefaultCellStyle.SelectionBackColor = Color.FromArgb(GlobalMessages.GetRegistryBackColorArgb(GlobalMessages.LabelMessages.ResourceGridRowSelectedRow))
            Me.gridViewUsers.RowsDefaultCellStyle.SelectionForeColor = Color.FromArgb(GlobalMessages.GetRegistryForeColorArgb(GlobalMessages.LabelMessages.ResourceGridRowSelectedRow))
            ' These panels take the grid's normal and selected row colors, so they always match
            ' what the grid shows.
            Me.pnlNormalRow.BackColor = Me.gridViewUsers.RowsDefaultCellStyle.BackColor
            Me.pnlSelectedRow.BackColor = Me.gridViewUsers.RowsDefaultCellStyle.SelectionBackColor

        Catch ex As Exception
            Main.Log.WriteLine(ex)
        End Try
    End Sub

    Private Sub DisplayResourceDetails()
        If Me.SelectedResource IsNot Nothing Then
            ' This relies on the header text already applied by ApplySettings above, because it
            ' replaces the "[Resource Name]" placeholder in that text.
            Me.lblHeader.Text = Me.lblHeader.Text.Replace("[Resource Name]", Me.SelectedResource.ResourceName)
            ' The header color depends on whether the event is happening, and SelectedEvent is
            ' read here only when a resource is set.
            If SelectedEvent.Happening Then
                lblHeader.BackColor = Color.FromArgb(GlobalMessages.GetRegistryBackColorArgb(GlobalMessages.LabelMessages.InUse))
            Else
                lblHeader.BackColor = Color.FromArgb(GlobalMessages.GetRegistryBackColorArgb(GlobalMessages.LabelMessages.Available))
            End If
        End If
    End Sub

    Private Sub cmdOK_Click(sender As Object, e As EventArgs) Handles cmdOK.Click
        Dim ContactSysString As String = String.Empty
        Dim ContactNameString As String = String.Empty
        Dim ListOfSelectedRows As New List(Of DataRow)

        ' Each row's Tag is the DataRow attached in the completion handler, so the user's fields
        ' can be read back by column name.
        For Each selRow As DataGridViewRow In gridViewUsers.SelectedRows
            ListOfSelectedRows.Add(selRow.Tag)
        Next

        ' Rows are sorted by last name, then first name, and only the first initial is kept. For
        ' example, Smith/Anna with ContactSys 12 and Jones/Bob with ContactSys 7 give "7;12" and
        ' "Jones, B; Smith, A". A row with an empty first name contributes its last name alone.
        For Each row In ListOfSelectedRows.ToArray.OrderBy(Function(item) item.Item("LastName")).ThenBy(Function(item) item.Item("FirstName"))
            If ContactSysString.Length = 0 Then
                ContactSysString = row("ContactSys")
                If Not String.IsNullOrEmpty(Convert.ToString(row("FirstName"))) Then
                    ContactNameString = String.Format("{0}, {1}", row("LastName"), row("FirstName").ToString.Substring(0, 1))
                Else
                    ContactNameString = row("LastName")
                End If
            Else
                ContactSysString = String.Format("{0};{1}", ContactSysString, row("ContactSys"))
                If Not String.IsNullOrEmpty(Convert.ToString(row("FirstName"))) Then
                    ContactNameString = String.Format("{0}; {1}", ContactNameString, String.Format("{0}, {1}", row("LastName"), row("FirstName").ToString.Substring(0, 1)))
                Else
                    ContactNameString = String.Format("{0}; {1}", ContactNameString, row("LastName"))
                End If
            End If
        Next
        ' With no rows selected, both strings stay empty and the event's contacts are cleared.
        Me.SelectedEvent.ContactNameString = ContactNameString
        Me.SelectedEvent.ContactSysString = ContactSysString
        Me.DialogResult = DialogResult.OK
    End Sub

    Private Sub cmdCancel_Click_1(sender As Object, e As EventArgs) Handles cmdCancel.Click
        Me.DialogResult = DialogResult.Cancel
    End Sub

    Private Sub bWorker_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles bWorker.DoWork
        If bWorker.CancellationPending Then
            e.Cancel = True
            Exit Sub
        End If
        If bWorker.CancellationPending Then
            e.Cancel = True
            Exit Sub
        End If
        ' This runs on the worker thread and touches no controls. The organization ID passes
        ' through DBInNum before it goes into the SQL text, and the DataSet is handed to the
        ' completion handler through e.Result.
        Dim sSQL As String = String.Format("EXEC dbo.eb_GetUserStatuses @OrganizationSys= {0}", Main.o.DataAccess.DBInNum(CStr(Main.g_OrganizationSys), False))
        Dim ds As DataSet
        ds = Main.o.DataAccess.LoadSQLFromWeb(sSQL)

        e.Result = ds

    End Sub

    Private Sub bWorker_RunWorkerCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bWorker.RunWorkerCompleted
        Try
            ' This covers a cancelled worker, or a form that was closed before the data arrived,
            ' so nothing touches disposed controls.
            If e.Cancelled OrElse Me.IsDisposed Then
                Exit Sub
            End If
            ' If the handler runs off the UI thread, it re-queues itself on the form's thread and
            ' does the work there.
            If Me.InvokeRequired Then
                Me.BeginInvoke(New MethodInvoker(Sub() Me.bWorker_RunWorkerCompleted(sender, e)))
            Else
                Me.UseWaitCursor = False
                If e.Error IsNot Nothing Then
                    Main.Log.WriteLine(e.Error)
                Else
                    'Rows are added and objects are created.
                    Me.gridViewUsers.SuspendLayout()

                    Dim arrSysString() As String = Nothing
                    If Me.SelectedEvent.ContactSysString IsNot Nothing Then
                        ' Existing contacts may be separated by ";" or ",", and empty entries are
                        ' dropped, so "7;12;" yields {"7", "12"}.
                        arrSysString = Me.SelectedEvent.ContactSysString.Split(New String() {";", ","}, StringSplitOptions.RemoveEmptyEntries)
                    End If
                    Dim ds As DataSet = CType(e.Result, DataSet)
                    Dim dtFacilities As DataTable = Nothing
                    If ds IsNot Nothing AndAlso ds.Tables.Count > 0 Then
                        dtFacilities = ds.Tables(0)
                    End If

                    Me.gridViewUsers.Rows.Clear()
                    If dtFacilities IsNot Nothing AndAlso dtFacilities.Rows.Count > 0 Then
                        ' Rows.Add with a count creates that many blank rows, which the loop then
                        ' fills by index in step with the table rows.
                        Me.gridViewUsers.Rows.Add(dtFacilities.Rows.Count)
                        Dim lastNameFirstName As String = Nothing
                        Dim contactSys As String = Nothing
                        For iRow As Integer = 0 To dtFacilities.Rows.Count - 1
                            lastNameFirstName = dtFacilities.Rows(iRow).Item("LastName")
                            contactSys = dtFacilities.Rows(iRow).Item("ContactSys")
                            If Not String.IsNullOrEmpty(Convert.ToString(dtFacilities.Rows(iRow).Item("FirstName"))) Then
                                ' The grid shows the full first name, for example "Jones, Bob",
                                ' while OK stores only the initial.
                                lastNameFirstName &= ", " & dtFacilities.Rows(iRow).Item("FirstName")
                            End If

                            Me.gridViewUsers.Rows(iRow).Cells("ContactSys").Value = contactSys
                            Me.gridViewUsers.Rows(iRow).Cells("LastNameFirstName").Value = lastNameFirstName

                            Me.gridViewUsers.Rows(iRow).Tag = dtFacilities.Rows(iRow)
                            If iRow = 0 Then
                                ' The selection on the first row is cleared so that only rows
                                ' matched against the existing contacts end up selected.
                                Me.gridViewUsers.Rows(iRow).Selected = False
                            End If
                            ' The match is an exact string comparison against the split IDs, so an
                            ' ID is matched only when it appears exactly as stored in the event's
                            ' list.
                            If arrSysString IsNot Nothing AndAlso arrSysString.Contains(contactSys) Then
                                Me.gridViewUsers.Rows(iRow).Selected = True
                            End If
                        Next
                    End If
                    Me.gridViewUsers.ResumeLayout()
                    Me.gridViewUsers.Focus()
                End If
            End If

        Catch ex As Exception
            Main.Log.WriteLine(ex)
        End Try
    End Sub
End Class
