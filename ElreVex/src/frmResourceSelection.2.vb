' Shows the organization's resources in a list view and passes the user's choice on to the shared
' resource status screen. Load applies localized captions, sizes the four columns from the list
' width and then calls DisplayResourceList, which fetches statuses from daBoard and tags each row
' with its BDResourceStatus. OK reads the tag of the first selected row, hands it to
' Main.ResourceStatusForm (creating that form if it is missing or disposed), shows it, then closes
' this form and clears Main.ResourceSelectionForm. Cancel returns to the default main screen
' instead. Handler errors are written to Main.Log.
Imports DAEIOBoard
Imports HelperLibrary

Public Class frmResourceSelection
    Public Sub DisplayResourceList()
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
        Dim tmpItem As System.Windows.Forms.ListViewItem
        Dim b As Boolean = False
        ' The list is built once per call; every row is rebuilt from this result.
        Dim resourcesList As List(Of BasicData.BDResourceStatus) = Main.daBoard.GetResourceStatuses(Main.g_OrganizationSys, 0, Nothing).ToList(Of BasicData.BDResourceStatus)()

        ' ResumeLayout sits in Finally, so layout resumes even if building a row throws.
        Me.lstResources.SuspendLayout()
        Try
            Me.lstResources.Items.Clear()

            For Each tmp In resourcesList
                ' Rows with ResourceSys of zero or less are skipped, and b toggles only for rows
                ' that are kept, so the shading alternates among displayed rows only.
                If tmp.ResourceSys > 0 Then
                    tmpItem = New System.Windows.Forms.ListViewItem()
                    ' Without this, the per-subitem BackColor values set below would be ignored.
                    tmpItem.UseItemStyleForSubItems = False

                    With tmp
                        tmpItem.Text = .ResourceName
                        tmpItem.SubItems.Add(.ResourceStatusName)
                        ' This assumes colAvailable is the second column, because the status
                        ' subitem was just added at index 1.
                        tmpItem.SubItems.Item(Me.colAvailable.Index).BackColor = .BackColor
                        tmpItem.SubItems.Add(.ModelNumber)
                        tmpItem.SubItems.Add(.SerialNumber)
                        tmpItem.Tag = tmp

                        ' With b starting False, the first kept row stays plain, the second is
                        ' grey, and so on. The status cell is not repainted, so it keeps its
                        ' status colour on grey rows.
                        If b Then
                            tmpItem.BackColor = System.Drawing.Color.LightGray
                            tmpItem.SubItems.Item(Me.colModelNumber.Index).BackColor = System.Drawing.Color.LightGray
                            tmpItem.SubItems.Item(Me.colSerialNumber.Index).BackColor = System.Drawing.Color.LightGray
                        End If
                        Me.lstResources.Items.Add(tmpItem)
                    End With
                    b = Not b
                End If
            Next
        Finally
            Me.lstResources.ResumeLayout()
        End Try
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
    End Sub
    Private Sub cmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOK.Click
        Try
            Dim selectedResource As BasicData.BDResourceStatus = Nothing
            Dim x As Integer

            ' The rows are scanned in order and the first selected one wins; its Tag is the
            ' BDResourceStatus stored by DisplayResourceList.
            If Me.lstResources.SelectedIndices.Count > 0 Then
                For x = 0 To Me.lstResources.Items.Count - 1
                    If Me.lstResources.Items(x).Selected Then
                        selectedResource = CType(Me.lstResources.Items(x).Tag, BasicData.BDResourceStatus)
                        Exit For
                    End If
                Next

                ' If no selected row carries a resource, the form stays open.
                If selectedResource Is Nothing Then
                    Exit Sub
                End If

                ' An open status screen is reused; a new or reused one is handed the selected
                ' resource.
                If Main.ResourceStatusForm Is Nothing OrElse Main.ResourceStatusForm.IsDisposed Then
                    Main.ResourceStatusForm = New frmResourceStatus
                End If
                Main.ResourceStatusForm.SelectedResource = selectedResource
                Main.ResourceStatusForm.Show()

                ' This follows the same steps as CloseForm.
                Me.Close()
                Main.ResourceSelectionForm = Nothing
            End If

        Catch ex As Exception
            Main.Log.WriteLine(ex)
        End Try
    End Sub


    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        Try
            Main.ShowDefaultMainScreen(False, False, Nothing, False)
            Me.CloseForm()
        Catch ex As Exception
            Main.Log.WriteLine(ex)
        End Try
    End Sub
    Private Sub frmResourceSelection_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Activated
    End Sub

    Private Sub frmResourceSelection_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            Main.Log.WriteLine("Loading Resource Selection Form")
            Main.globalClass.ResizeFormControls(Me, 16)
            GlobalMessages.ApplySettings(GlobalMessages.LabelMessages.CounterLabel, Me.lblCounter, False)
            GlobalMessages.ApplySettings(GlobalMessages.LabelMessages.PleaseSelectAResource, Me.lblSelectResource, False)
            GlobalMessages.ApplySettings(GlobalMessages.ButtonMessages.OK, Me.cmdOK, True)
            GlobalMessages.ApplySettings(GlobalMessages.ButtonMessages.Cancel, Me.cmdCancel, True)

            ' The scrollbar width is subtracted twice, and the four fractions add up to 1.0. For
            ' example, a width of 800 and a scrollbar of 17 give 766, so the columns are 230, 153,
            ' 192 and 192 after rounding to Integer.
            Dim availableWidth As Integer = Me.lstResources.Width - SystemInformation.VerticalScrollBarWidth - SystemInformation.VerticalScrollBarWidth
            Me.lstResources.Columns(0).Width = availableWidth * 0.3
            Me.lstResources.Columns(1).Width = availableWidth * 0.2
            Me.lstResources.Columns(2).Width = availableWidth * 0.25
            Me.lstResources.Columns(3).Width = availableWidth * 0.25
            ' The list is filled only after the captions and column widths are set.
            Me.DisplayResourceList()

        Catch ex As Exception
            Main.Log.WriteLine(ex)
        End Try
    End Sub
    Public Sub SetCounterLabelText(ByVal value As String)
        Me.lblCounter.Text = value
    End Sub
    ''' <summary>
    ''' The shared reference is cleared after closing, so OK on the selection screen creates a fresh
    ''' status form.
    ''' </summary>
    Public Sub CloseForm()
        Me.Close()
        Main.ResourceSelectionForm = Nothing
    End Sub
End Class
