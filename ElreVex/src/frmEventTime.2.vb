' Collects a date and time for an event on a resource and returns it to the caller through the
' dialog result. Before showing it, the caller sets ReservedFrom, SelectedResource and
' SelectedEvent, and usually EventStartDateTime. Load reads these to pick the header wording and
' fill it in. On OK the picker's input is committed and validated, and only a valid value closes
' the dialog with OK. The caller then reads EventStartDateTime. ReservedFrom must be set before
' Load, because the header is chosen only there or by an explicit SetHeaderText call.
Imports DAEIOBoard.BasicData

Public Class frmEventTime
    Inherits ElreVex.frmBase
    Private m_selectedResource As BDResourceStatus
    Private m_selectedEvent As BDEvents
    Private b_reservedFrom As Boolean
    Public Property ReservedFrom() As Boolean
        Get
            Return b_reservedFrom
        End Get
        Set(ByVal Value As Boolean)
            b_reservedFrom = Value
        End Set
    End Property

    Public Property SelectedResource() As BDResourceStatus
        Get
            Return Me.m_selectedResource
        End Get
        Set(ByVal value As BDResourceStatus)
            Me.m_selectedResource = value
        End Set
    End Property

    Public Property SelectedEvent() As BDEvents
        Get
            Return Me.m_selectedEvent
        End Get
        Set(ByVal value As BDEvents)
            m_selectedEvent = value
        End Set
    End Property


    ''' <summary>
    ''' The getter unwraps the picker's current value, so read it after cmdOK_Click has accepted the
    ''' input.
    ''' </summary>
    Public Property EventStartDateTime() As DateTime
        Get
            Return Me.dtpDateTime.Value.Value
        End Get
        Set(ByVal value As DateTime)
            ' DateTime.MinValue counts as "no time given". Passing it starts the picker at the
            ' current time instead of year 1.
            If value <> DateTime.MinValue Then
                Me.dtpDateTime.Value = value
            Else
                Me.dtpDateTime.Value = Date.Now

            End If
        End Set
    End Property

    ''' <summary>
    ''' Public so a caller that changes ReservedFrom after Load can refresh the header. It
    ''' overwrites the whole label text, so any resource name filled in earlier is lost until
    ''' DisplayResourceDetails runs again.
    ''' </summary>
    Public Sub SetHeaderText()
        If ReservedFrom Then
            GlobalMessages.ApplySettings(GlobalMessages.LabelMessages.ReservingResourceEventReservedFrom, Me.lblHeader, True)
        Else
            GlobalMessages.ApplySettings(GlobalMessages.LabelMessages.ReservingResourceEventReservedUntil, Me.lblHeader, True)
        End If
    End Sub

    Private Sub frmEventTime_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Activated

    End Sub

    Private Sub frmEventTime_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try

            Log.WriteLine("Loading Resource Selection Form")
            Me.lblError.Text = String.Empty
            globalClass.ResizeFormControls(Me, 16.0F)
            GlobalMessages.ApplySettings(Me.dtpDateTime)

            GlobalMessages.ApplySettings(GlobalMessages.ButtonMessages.ResourceOK, Me.cmdOK, True)
            GlobalMessages.ApplySettings(GlobalMessages.ButtonMessages.ResourceBack, Me.cmdCancel, True)

            ' Must come before DisplayResourceDetails, which replaces the "[Resource Name]"
            ' placeholder inside this header text.
            SetHeaderText()

            ' The button is recoloured only while it still has the default back colour for that
            ' message. A colour configured through GlobalMessages is left as it is.
            If Me.cmdCancel.BackColor = System.Drawing.Color.FromArgb(GlobalMessages.GetDefaultBackColorArgb(GlobalMessages.ButtonMessages.Back)) Then
                Me.cmdCancel.BackColor = Color.Red
                Me.cmdCancel.ForeColor = Color.White
            End If

            If Me.cmdOK.BackColor = System.Drawing.Color.FromArgb(GlobalMessages.GetDefaultBackColorArgb(GlobalMessages.ButtonMessages.OK)) Then
                Me.cmdOK.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(176, Byte), Integer), CType(CType(80, Byte), Integer))
                Me.cmdOK.ForeColor = Color.White
            End If

            DisplayResourceDetails()

        Catch ex As Exception
            Log.WriteLine(ex)

        End Try

    End Sub

    ''' <summary>
    ''' When SelectedResource is Nothing, the header keeps its placeholder text and colour.
    ''' Otherwise the header background shows whether the selected event is happening (in use) or
    ''' not (available).
    ''' </summary>
    Private Sub DisplayResourceDetails()
        If SelectedResource IsNot Nothing Then
            lblHeader.Text = lblHeader.Text.Replace("[Resource Name]", SelectedResource.ResourceName)
            If SelectedEvent.Happening Then
                lblHeader.BackColor = Color.FromArgb(GlobalMessages.GetRegistryBackColorArgb(GlobalMessages.LabelMessages.InUse))
            Else
                lblHeader.BackColor = Color.FromArgb(GlobalMessages.GetRegistryBackColorArgb(GlobalMessages.LabelMessages.Available))
            End If
        End If
    End Sub


    Private Sub cmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOK.Click
        ' Pushes the parts still being edited into the picker's value, so IsValueValid checks what
        ' the user actually typed.
        Me.dtpDateTime.CommitChanges()
        If Not Me.dtpDateTime.IsValueValid Then
            ' An invalid entry leaves DialogResult unset, so the dialog stays open with the cursor
            ' on the faulty part.
            Me.dtpDateTime.FocusFirstInvalidDateTimePart()
            GlobalMessages.ApplySettings(GlobalMessages.LabelMessages.PleaseEnterEventStartTime, Me.lblError, True)
        Else
            Me.DialogResult = Windows.Forms.DialogResult.OK
        End If
    End Sub


    Private Sub cmdCancel_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel

    End Sub

End Class
