Imports DAEIOBoard.BasicData
Imports System.Text

''' <summary>
''' Shows one resource and records it as available or in use for the current user and session.
''' </summary>
Public Class frmResourceStatus

    ''' <summary>
    ''' Shown by Load, or at once when set on a form already loaded; when Nothing, no details are
    ''' shown and no status is written.
    ''' </summary>
    Private m_selectedResource As BDResourceStatus

    Public Property SelectedResource() As BDResourceStatus
        Get
            Return m_selectedResource
        End Get
        Set(value As BDResourceStatus)
            m_selectedResource = value
            If IsHandleCreated Then DisplayResourceDetails()
        End Set
    End Property

    Private Sub cmdAvailable_Click(sender As System.Object, e As System.EventArgs) Handles cmdAvailable.Click

        Try

            ' Runs first, so on failure the form stays open and the error is shown instead of
            ' logged.
            SetResourceStatus(True)

            ShowDefaultMainScreen(False, False, Nothing, False)
            CloseForm()

        Catch ex As Exception

            AdvMessageBox.Show(ex)

        End Try

    End Sub

    Private Sub cmdInUse_Click(sender As System.Object, e As System.EventArgs) Handles cmdInUse.Click

        Try

            SetResourceStatus(False)

            ShowDefaultMainScreen(False, False, Nothing, False)
            CloseForm()

        Catch ex As Exception

            AdvMessageBox.Show(ex)

        End Try

    End Sub

    Private Sub SetResourceStatus(isAvailable As Boolean)

        ' Session and user are picked independently, so they may come from different sources;
        ' frmLocked wins over o.CurrentUser.
        Dim lngSessionSysToStore As Integer?
        Dim lngUserSysToStore As Integer?

        If SelectedResource Is Nothing Then

            Return

        End If

        'If frmLocked.lngSessionSys is set, Audit Trail is set up to track which MideVio user
        'performs status change of the resource.

        'if frmLocked.lngSessionSys is not > 0, that the Audit Trail is set up to track which EIOBoard user
        'performs the status change of the resource.

        If frmLocked.lngSessionSys > 0 Then

            ' CInt throws OverflowException for values outside the Integer range.
            lngSessionSysToStore = CInt(frmLocked.lngSessionSys)

        Else

            ' Only positive values count; zero or negative leaves the value Nothing.
            If o.CurrentUser.lngSessionSys > 0 Then

                lngSessionSysToStore = CInt(o.CurrentUser.lngSessionSys)

            Else

                lngSessionSysToStore = Nothing

            End If

        End If

        'If frmLocked.UserSys is set, Audit Trail is set up to track which MideVio user
        'performs status change of the resource.

        'if frmLocked.UserSys is not > 0, that the Audit Trail is set up to track which EIOBoard user
        'performs the status change of the resource.

        If frmLocked.UserSys > 0 Then

            lngUserSysToStore = CInt(frmLocked.UserSys)

        Else

            If o.CurrentUser.UserSys > 0 Then

                lngUserSysToStore = CInt(o.CurrentUser.UserSys)

            Else

                lngUserSysToStore = Nothing

            End If

        End If

        daBoard.SetResourceStatus(SelectedResource.ResourceSys, _
                                  isAvailable, _
                                  lngUserSysToStore, _
                                  Nothing, _
                                  Nothing, _
                                  lngSessionSysToStore, _
                                  Nothing, _
                                  Nothing)

    End Sub

    Private Sub cmdCancel_Click(sender As System.Object, e As System.EventArgs) Handles cmdCancel.Click

        Try

            ShowDefaultMainScreen(False, False, Nothing, False)
            CloseForm()

        Catch ex As Exception

            Log.WriteLine(ex)

        End Try

    End Sub

    Private Sub frmResourceStatus_Activated(sender As Object, e As System.EventArgs) Handles Me.Activated

    End Sub

    Private Sub frmResourceStatus_Load(sender As System.Object, e As System.EventArgs) Handles Me.Load

        Try

            Log.WriteLine("Loading Resource Selection Form")

            globalClass.ResizeFormControls(Me, 16.0F)

            ApplySettings(LabelMessages.ResourceName, lblSummary, False)
            ApplySettings(ButtonMessages.Available, cmdAvailable, True)
            ApplySettings(ButtonMessages.InUse, cmdInUse, True)
            ApplySettings(ButtonMessages.Cancel, cmdCancel, True)

            ' Runs after ApplySettings so the built summary replaces whatever lblSummary held.
            DisplayResourceDetails()

        Catch ex As Exception

            Log.WriteLine(ex)

        End Try

    End Sub

    Public Sub SetCounterLabelText(value As String)

        lblCounter.Text = value

    End Sub

    Public Sub CloseForm()

        ' Clearing the shared reference lets the next selection create a new status form.
        Me.Close()
        ResourceStatusForm = Nothing

    End Sub

    Private Sub DisplayResourceDetails()

        If SelectedResource Is Nothing Then Return

        Dim objDetails As New StringBuilder()

        ' The state word comes from Unavailable, not from ResourceStatusName shown in the list.
        objDetails.AppendLine(String.Format("{0} ({1})", SelectedResource.ResourceName, IIf(SelectedResource.Unavailable, "In Use", "Available")))

        ' Blank model, serial or description lines are left out.
        If Not String.IsNullOrWhiteSpace(SelectedResource.ModelNumber) Then

            objDetails.AppendLine("Model Number: " & SelectedResource.ModelNumber)

        End If

        If Not String.IsNullOrWhiteSpace(SelectedResource.SerialNumber) Then

            objDetails.AppendLine("Serial Number: " & SelectedResource.SerialNumber)

        End If

        If Not String.IsNullOrWhiteSpace(SelectedResource.ResourceDescription) Then

            objDetails.AppendLine(SelectedResource.ResourceDescription)

        End If

        ' Trim drops the line break left by the last AppendLine.
        lblSummary.Text = objDetails.ToString().Trim()

        ' Only the opposite state can be chosen: an in-use resource can only be marked available,
        ' and the reverse.
        cmdAvailable.Enabled = SelectedResource.Unavailable
        cmdInUse.Enabled = Not cmdAvailable.Enabled

    End Sub

End Class
