' Shows the details of one resource and lets the user mark it available or in use. The selection
' screen sets SelectedResource, and DisplayResourceDetails then fills the summary and enables
' exactly one status button, either during Load or at once if the form already has a handle. Each
' status button calls SetResourceStatus, which sends the resource id, the availability flag and
' the user and session ids to daBoard. It then returns to the default main screen and closes,
' clearing Main.ResourceStatusForm. The ids come from frmLocked when positive, otherwise from
' Main.o.CurrentUser.
Imports HelperLibrary
Imports DAEIOBoard

Public Class frmResourceStatus

    ''' <summary>
    ''' The details and buttons are filled in Load, or at once when it is set on a form already
    ''' loaded.
    ''' </summary>
    Private m_selectedResource As BasicData.BDResourceStatus
    Public Property SelectedResource() As BasicData.BDResourceStatus
        Get
            Return Me.m_selectedResource
        End Get
        Set(ByVal value As BasicData.BDResourceStatus)
            Me.m_selectedResource = value
            ' Before the handle exists, Load performs the display itself. A reused, already loaded
            ' form is refreshed here instead.
            If Me.IsHandleCreated Then Me.DisplayResourceDetails()
        End Set
    End Property

    Private Sub cmdAvailable_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAvailable.Click
        Try
            ' Errors are shown to the user rather than logged. Because an exception skips the
            ' remaining lines, a failed update leaves the form open.
            Me.SetResourceStatus(True)
            Main.ShowDefaultMainScreen(False, False, Nothing, False)
            Me.CloseForm()
        Catch ex As Exception
            AdvMessageBox.Show(ex)
        End Try
    End Sub


    Private Sub cmdInUse_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdInUse.Click
        Try
            Me.SetResourceStatus(False)
            Main.ShowDefaultMainScreen(False, False, Nothing, False)
            Me.CloseForm()
        Catch ex As Exception
            AdvMessageBox.Show(ex)
        End Try
    End Sub

    Private Sub SetResourceStatus(ByVal isAvailable As Boolean)
        ' With no resource set, nothing is sent, but the calling button still closes the form.
        If Me.SelectedResource IsNot Nothing Then
            ' Each id is chosen in turn: the frmLocked value if it is above zero, else the current
            ' user's value if above zero, else Nothing. For example, 0 and 42 give 42.
            Dim currentSessionSys As Integer? = If(frmLocked.lngSessionSys > 0, New Integer?(CInt(frmLocked.lngSessionSys)), If(Main.o.CurrentUser.lngSessionSys > 0, New Integer?(CInt(Main.o.CurrentUser.lngSessionSys)), Nothing))
            Dim currentUserSys As Integer? = If(frmLocked.UserSys > 0, New Integer?(CInt(frmLocked.UserSys)), If(Main.o.CurrentUser.UserSys > 0, New Integer?(CInt(Main.o.CurrentUser.UserSys)), Nothing))
            ' The user id is passed third and the session id sixth; every other optional argument
            ' is Nothing.
            Main.daBoard.SetResourceStatus(Me.SelectedResource.ResourceSys,
                                        isAvailable,
                                        currentUserSys,
                                        Nothing,
                                        Nothing,
                                        currentSessionSys,
                                        Nothing,
                                        Nothing)
        End If
    End Sub
    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        Try
            Main.ShowDefaultMainScreen(False, False, Nothing, False)
            Me.CloseForm()
        Catch ex As Exception
            Main.Log.WriteLine(ex)
        End Try
    End Sub

    Private Sub frmResourceStatus_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Activated
    End Sub
    Private Sub frmResourceStatus_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            Main.Log.WriteLine("Loading Resource Selection Form")
            Main.globalClass.ResizeFormControls(Me, 16)
            GlobalMessages.ApplySettings(GlobalMessages.LabelMessages.ResourceName, Me.lblSummary, False)
            GlobalMessages.ApplySettings(GlobalMessages.ButtonMessages.Available, Me.cmdAvailable, True)
            GlobalMessages.ApplySettings(GlobalMessages.ButtonMessages.InUse, Me.cmdInUse, True)
            GlobalMessages.ApplySettings(GlobalMessages.ButtonMessages.Cancel, Me.cmdCancel, True)

            Me.DisplayResourceDetails()

        Catch ex As Exception
            Main.Log.WriteLine(ex)
        End Try
    End Sub

    Public Sub SetCounterLabelText(ByVal value As String)
        Me.lblCounter.Text = value
    End Sub
    Public Sub CloseForm()
        Me.Close()
        Main.ResourceStatusForm = Nothing
    End Sub

    Private Sub DisplayResourceDetails()
        If Me.SelectedResource IsNot Nothing Then
            Dim str As New System.Text.StringBuilder
            ' The heading reads "In Use" when Unavailable is True and "Available" otherwise.
            str.AppendLine($"{Me.SelectedResource.ResourceName} ({CType(IIf(Me.SelectedResource.Unavailable, "In Use", "Available"), String)})")

            If Not String.IsNullOrWhiteSpace(Me.SelectedResource.ModelNumber) Then
                str.AppendLine("Model Number: " & Me.SelectedResource.ModelNumber)
            End If

            If Not String.IsNullOrWhiteSpace(Me.SelectedResource.SerialNumber) Then
                str.AppendLine("Serial Number: " & Me.SelectedResource.SerialNumber)
            End If

            If Not String.IsNullOrWhiteSpace(Me.SelectedResource.ResourceDescription) Then
                str.AppendLine(Me.SelectedResource.ResourceDescription)
            End If

            ' Trim drops the line break left by the last AppendLine.
            Me.lblSummary.Text = str.ToString.Trim()
            ' Only the button that would change the status is enabled. For example, an unavailable
            ' resource enables Available and disables In Use.
            Me.cmdAvailable.Enabled = Me.SelectedResource.Unavailable
            Me.cmdInUse.Enabled = Not Me.cmdAvailable.Enabled
        End If
    End Sub
End Class
