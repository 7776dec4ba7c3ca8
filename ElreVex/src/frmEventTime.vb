' Dialog for choosing the date and time at which a resource reservation starts or ends. The caller
' sets ReservedFrom, SelectedResource, SelectedEvent and EventStartDateTime before showing it. On
' load, ReservedFrom selects the header message. The resource name is then filled into that
' header, which is coloured by whether the event is happening. OK checks the picker and closes the
' dialog, and the chosen value is read back through EventStartDateTime.
Imports DAEIOBoard.BasicData
Imports GlobalMessages
Imports HelperLibrary

Public Class frmEventTime

#Region "Properties"
    Private b_reservedFrom As Boolean
    Public Property ReservedFrom() As Boolean
        Get
            Return b_reservedFrom
        End Get
        Set(ByVal value As Boolean)
            b_reservedFrom = value
        End Set
    End Property

    Private m_selectedResource As BDResourceStatus
    Public Property SelectedResource() As BDResourceStatus
        Get
            Return m_selectedResource
        End Get
        Set(ByVal value As BDResourceStatus)
            m_selectedResource = value
        End Set
    End Property

    Private m_selectedEvent As BDEvents
    Public Property SelectedEvent() As BDEvents
        Get
            Return m_selectedEvent
        End Get
        Set(ByVal value As BDEvents)
            m_selectedEvent = value
        End Set
    End Property

    Public Property EventStartDateTime() As DateTime
        Get
            Return dtpDateTime.Value.Value
        End Get
        Set(ByVal value As DateTime)

            ' DateTime.MinValue counts as "no time given", so the picker starts at the current
            ' time instead.
            If value <> DateTime.MinValue Then
                dtpDateTime.Value = value
            Else
                dtpDateTime.Value = DateTime.Now
            End If

        End Set
    End Property

#End Region

#Region "Functions"
    Public Sub SetHeaderText()
        ' True picks the reserved-from message, False the reserved-until one.
        If ReservedFrom Then
            ApplySettings(LabelMessages.ReservingResourceEventReservedFrom, lblHeader, True)
        Else
            ApplySettings(LabelMessages.ReservingResourceEventReservedUntil, lblHeader, True)
        End If
    End Sub
#End Region

#Region "Events"
    Private Sub frmEventTime_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated

    End Sub

    Private Sub frmEventTime_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        Try
            Main.Log.WriteLine("Loading Resource Selection Form")

            lblError.Text = String.Empty

            Main.globalClass.ResizeFormControls(Me, 16)

            ApplySettings(dtpDateTime)
            ApplySettings(ButtonMessages.ResourceOK, cmdOK, True)
            ApplySettings(ButtonMessages.ResourceBack, cmdCancel, True)

            ' This must run before DisplayResourceDetails, which replaces the "[Resource Name]"
            ' placeholder in the header text set here.
            SetHeaderText()

            ' The button is recoloured only while it still has its default colour, so a colour
            ' configured elsewhere is kept.
            If cmdCancel.BackColor = Color.FromArgb(GetDefaultBackColorArgb(ButtonMessages.Back)) Then
                cmdCancel.BackColor = Color.Red
                cmdCancel.ForeColor = Color.White
            End If

            If cmdOK.BackColor = Color.FromArgb(GetDefaultBackColorArgb(ButtonMessages.OK)) Then
                cmdOK.BackColor = Color.FromArgb(0, 176, 80)
                cmdOK.ForeColor = Color.White
            End If

            DisplayResourceDetails()
        Catch ex As Exception
            Main.Log.WriteLine(ex)
        End Try
    End Sub

    Private Sub DisplayResourceDetails()
        If Not SelectedResource Is Nothing Then
            lblHeader.Text = lblHeader.Text.Replace("[Resource Name]", SelectedResource.ResourceName)

            ' Whenever SelectedResource is set, SelectedEvent is read here too, so both must be
            ' set together.
            If SelectedEvent.Happening Then
                lblHeader.BackColor = Color.FromArgb(GetRegistryBackColorArgb(LabelMessages.InUse))
            Else
                lblHeader.BackColor = Color.FromArgb(GetRegistryBackColorArgb(LabelMessages.Available))
            End If
        End If

    End Sub
    Private Sub cmdOK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdOK.Click
        ' Pushes any partly typed text into the picker's value so the check below sees it.
        dtpDateTime.CommitChanges()

        ' When the value is invalid, DialogResult stays unset, so the dialog remains open with the
        ' error shown.
        If Not dtpDateTime.IsValueValid Then
            dtpDateTime.FocusFirstInvalidDateTimePart()
            ApplySettings(LabelMessages.PleaseEnterEventStartTime, lblError, True)
            Exit Sub
        End If

        ' Setting DialogResult closes a modally shown form.
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
    End Sub

    Private Sub cmdCancel_Click_1(ByVal sender As Object, ByVal e As EventArgs) Handles cmdCancel.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
    End Sub

#End Region
End Class
