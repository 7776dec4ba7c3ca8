' Lists the organization's resources with their current status and lets the user pick one. Load
' scales the controls, sizes the columns and fills the list through DisplayResourceList. Each
' row's Tag carries its status record, which OK hands to the shared status form before closing
' this one. Cancel returns to the main screen instead. OK and CloseForm both close this form and
' then clear the shared ResourceSelectionForm reference.
Imports DAEIOBoard.BasicData
Imports HelperLibrary

Public Class frmResourceSelection

    Public Sub DisplayResourceList()

        Dim objItem As ListViewItem
        Dim colStatuses As List(Of BDResourceStatus)
        Dim bRotateLine As Boolean = False

        Cursor.Current = Cursors.WaitCursor

        colStatuses = DataSetEx.ToList(Of BDResourceStatus)(daBoard.GetResourceStatuses(CInt(g_OrganizationSys), 0, Nothing))

        ' Layout stays suspended while rows are rebuilt and is resumed in Finally, so an exception
        ' mid-fill still leaves the list able to lay out.
        lstResources.SuspendLayout()
        Try
            lstResources.Items.Clear()

            For Each objStatus As BDResourceStatus In colStatuses

                If objStatus.ResourceSys > 0 Then

                    objItem = New ListViewItem()
                    ' Without this, the item's style would override the per-cell colours set
                    ' below.
                    objItem.UseItemStyleForSubItems = False
                    objItem.Text = objStatus.ResourceName
                    objItem.SubItems.Add(objStatus.ResourceStatusName)
                    ' This only works when colAvailable.Index is 1, since just the name and status
                    ' cells exist at this point.
                    objItem.SubItems(colAvailable.Index).BackColor = objStatus.BackColor
                    objItem.SubItems.Add(objStatus.ModelNumber)
                    objItem.SubItems.Add(objStatus.SerialNumber)
                    objItem.Tag = objStatus

                    ' Every second added row is greyed in its name, model and serial cells; the
                    ' status cell is left alone so its own colour still shows.
                    If bRotateLine Then

                        objItem.BackColor = Color.LightGray
                        objItem.SubItems(colModelNumber.Index).BackColor = Color.LightGray
                        objItem.SubItems(colSerialNumber.Index).BackColor = Color.LightGray

                    End If

                    lstResources.Items.Add(objItem)

                    ' The flag flips only for rows actually added, so records skipped for a
                    ' non-positive ResourceSys do not break the alternation.
                    bRotateLine = Not bRotateLine

                End If

            Next objStatus

        Finally

            lstResources.ResumeLayout()

        End Try

        Cursor.Current = Cursors.Default

    End Sub

    Private Sub cmdOK_Click(sender As System.Object, e As System.EventArgs) Handles cmdOK.Click

        Try

            Dim iRow As Integer
            Dim objStatus As BDResourceStatus = Nothing

            If lstResources.SelectedIndices.Count > 0 Then

                ' Rows are scanned in list order and the first selected one wins; its Tag holds
                ' the record stored by DisplayResourceList.
                For iRow = 0 To lstResources.Items.Count - 1

                    If lstResources.Items(iRow).Selected Then

                        objStatus = CType(lstResources.Items(iRow).Tag, BDResourceStatus)

                        Exit For

                    End If

                Next

                If objStatus Is Nothing Then Exit Sub

                ' An open status form is reused; a new or reused one is handed the selected resource.
                If ResourceStatusForm Is Nothing OrElse ResourceStatusForm.IsDisposed Then

                    ResourceStatusForm = New frmResourceStatus()

                End If

                ResourceStatusForm.SelectedResource = objStatus
                ResourceStatusForm.Show()

                Me.Close()
                ResourceSelectionForm = Nothing

            End If

        Catch ex As Exception

            Log.WriteLine(ex)

        End Try

    End Sub

    Private Sub cmdCancel_Click(sender As System.Object, e As System.EventArgs) Handles cmdCancel.Click

        Try

            ShowDefaultMainScreen(False, False, Nothing, False)
            CloseForm()

        Catch ex As Exception

            Log.WriteLine(ex)

        End Try

    End Sub

    Private Sub frmResourceSelection_Activated(sender As Object, e As System.EventArgs) Handles Me.Activated

    End Sub

    Private Sub frmResourceSelection_Load(sender As System.Object, e As System.EventArgs) Handles Me.Load

        Try

            Log.WriteLine("Loading Resource Selection Form")

            globalClass.ResizeFormControls(Me, 16.0F)

            ApplySettings(LabelMessages.CounterLabel, lblCounter, False)
            ApplySettings(LabelMessages.PleaseSelectAResource, lblSelectResource, False)
            ApplySettings(ButtonMessages.OK, cmdOK, True)
            ApplySettings(ButtonMessages.Cancel, cmdCancel, True)

            ' Two scroll-bar widths are reserved, and the rest is split 30/20/25/25 percent; a
            ' 834-pixel list with 17-pixel bars leaves 800, giving columns of 240, 160, 200 and
            ' 200.
            Dim iListWidth As Integer = lstResources.Width - SystemInformation.VerticalScrollBarWidth - SystemInformation.VerticalScrollBarWidth

            lstResources.Columns(0).Width = CInt(iListWidth * 0.3)
            lstResources.Columns(1).Width = CInt(iListWidth * 0.2)
            lstResources.Columns(2).Width = CInt(iListWidth * 0.25)
            lstResources.Columns(3).Width = CInt(iListWidth * 0.25)

            DisplayResourceList()

        Catch ex As Exception

            Log.WriteLine(ex)

        End Try

    End Sub

    Public Sub SetCounterLabelText(value As String)

        lblCounter.Text = value

    End Sub

    ''' <summary>
    ''' Clearing the shared reference after closing matches what the OK path does.
    ''' </summary>
    Public Sub CloseForm()

        Me.Close()
        ResourceSelectionForm = Nothing

    End Sub

End Class
