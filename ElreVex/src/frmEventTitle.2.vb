' Collects one free-text value for an event, its title or its description, typed on an on-screen
' keyboard or a real one. The caller sets SelectedEventField, SelectedResource and SelectedEvent,
' and may preload EventFieldValue. After an OK result it reads EventFieldValue back. Load applies
' the texts and button colours, then DisplayResourceDetails adapts the header to the field and the
' resource. On-screen key clicks are turned into keystrokes on the focused text box, and Enter in
' the box runs the same validation as the OK button.
Imports DAEIOBoard.BasicData

Public Class frmEventTitle
    Inherits ElreVex.frmBase

    Private m_selectedResource As BDResourceStatus
    Private m_selectedEvent As BDEvents
    Private m_selectedEventField As String
    ''' <summary>
    ''' Only the value "EventDescription" changes behaviour (header wording and permission to leave
    ''' the text empty). Any other value, including Nothing, is handled as the title.
    ''' </summary>
    Public Property SelectedEventField() As String
        Get
            Return m_selectedEventField

        End Get
        Set(ByVal Value As String)
            m_selectedEventField = Value
        End Set
    End Property
    ''' <summary>
    ''' Reads and writes the text box directly, so a value set before ShowDialog appears as the
    ''' starting text, and edits are returned as typed.
    ''' </summary>
    Public Property EventFieldValue() As String
        Get
            Return Me.txtEventFieldValue.Text
        End Get
        Set(ByVal Value As String)
            Me.txtEventFieldValue.Text = Value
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

    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Catch ex As Exception
            Log.WriteLine(ex)
        End Try

    End Sub

    Private Sub frmEventTitle_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Activated
        Try
            ' Refocusing on each activation keeps the keystrokes from keyboardControl going to the
            ' text box.
            Me.txtEventFieldValue.Focus()
        Catch ex As Exception
            Log.WriteLine(ex)

        End Try
    End Sub


    Private Sub frmEventTitle_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try

            Log.WriteLine("Loading Resource Selection Form")
            Me.lblError.Text = String.Empty
            globalClass.ResizeFormControls(Me, 16.0F)

            ' Sets the title wording first. DisplayResourceDetails may replace it with the
            ' description wording.
            GlobalMessages.ApplySettings(GlobalMessages.LabelMessages.ReservingResourceEventTitle, Me.lblHeader, True)
            GlobalMessages.ApplySettings(GlobalMessages.ButtonMessages.ResourceOK, Me.cmdOK, True)
            GlobalMessages.ApplySettings(GlobalMessages.ButtonMessages.ResourceBack, Me.cmdCancel, True)
            GlobalMessages.ApplySettings(GlobalMessages.CustomControls.Keyboard, keyboardControl)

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

    Private Sub DisplayResourceDetails()
        If SelectedResource IsNot Nothing Then
            ' The header is re-applied here, after Load set the title message. Placeholder
            ' replacement must follow it, or the description header would keep "[Resource Name]".
            If m_selectedEventField = "EventDescription" Then
                GlobalMessages.ApplySettings(GlobalMessages.LabelMessages.ReservingResourceEventDescription, Me.lblHeader, True)
            End If
            lblHeader.Text = lblHeader.Text.Replace("[Resource Name]", SelectedResource.ResourceName)
            If SelectedEvent.Happening Then
                lblHeader.BackColor = Color.FromArgb(GlobalMessages.GetRegistryBackColorArgb(GlobalMessages.LabelMessages.InUse))
            Else
                lblHeader.BackColor = Color.FromArgb(GlobalMessages.GetRegistryBackColorArgb(GlobalMessages.LabelMessages.Available))
            End If
        End If
    End Sub

    Private Sub keyboardControl_KeyboardKeyClick(ByVal sender As Object, ByVal e As HelperLibrary.Keyboard.KeyboardEventArgs) Handles keyboardControl.KeyboardKeyClick
        Try
            ' Only enabled keys of the Normal type are handled. Clicks on any other key type are
            ' ignored by this handler.
            If e.KeyboardKey IsNot Nothing AndAlso e.KeyboardKey.Enabled AndAlso e.KeyboardKey.KeyType = HelperLibrary.Keyboard.KeyboardControl.AdvancedKeyType.Normal Then

                ' SendKeys delivers to whichever control has focus, so focus is forced onto the
                ' text box before sending.
                If Not Me.txtEventFieldValue.Focused Then Me.txtEventFieldValue.Focus()
                ' A key whose value is "Clear", in any letter case, empties the box instead of
                ' typing.
                If String.Compare(e.KeyboardKey.Value, "Clear", True) = 0 Then
                    Me.txtEventFieldValue.ResetText()
                Else
                    ' With Shift or Caps Lock active, the upper-case value is sent, falling back
                    ' to the upper text. For example, a key with Value "a" and UpperValue "A"
                    ' sends "A". SendKeys treats characters such as +, ^, %, ~ and braces as
                    ' codes, so key values pass through that syntax.
                    If (Me.keyboardControl.IsShiftPressed OrElse Me.keyboardControl.IsCapsLockPressed) Then
                        If Not String.IsNullOrEmpty(e.KeyboardKey.UpperValue) Then
                            SendKeys.Send(e.KeyboardKey.UpperValue)
                        ElseIf Not String.IsNullOrEmpty(e.KeyboardKey.UpperText) Then
                            SendKeys.Send(e.KeyboardKey.UpperText)
                        End If
                    Else
                        ' Value takes priority over the key's display Text. A key with neither
                        ' sends nothing.
                        If Not String.IsNullOrEmpty(e.KeyboardKey.Value) Then
                            SendKeys.Send(e.KeyboardKey.Value)
                        ElseIf Not String.IsNullOrEmpty(e.KeyboardKey.Text) Then
                            SendKeys.Send(e.KeyboardKey.Text)
                        End If
                    End If
                End If
            End If
        Catch ex As Exception
            Log.WriteLine(ex)

        End Try

    End Sub


    Private Sub cmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOK.Click
        ' Trim makes whitespace-only input count as empty. For example, "   " is rejected for a
        ' title, while an empty description is accepted.
        If Trim(Me.txtEventFieldValue.Text) = "" AndAlso m_selectedEventField <> "EventDescription" Then
            Me.txtEventFieldValue.Focus()
            GlobalMessages.ApplySettings(GlobalMessages.LabelMessages.PleaseEnterEventTitle, Me.lblError, True)
        Else
            Me.DialogResult = Windows.Forms.DialogResult.OK
        End If
    End Sub

    Private Sub txtEventFieldValue_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtEventFieldValue.KeyPress
        Try
            ' Enter in the text box gives the same result as pressing OK, including the
            ' empty-title check. The key-press arguments are passed through as the click's
            ' EventArgs.
            If e.KeyChar = ChrW(Keys.Enter) Then
                cmdOK_Click(sender, e)
            End If
        Catch ex As Exception
            Log.WriteLine(ex)

        End Try
    End Sub


End Class
