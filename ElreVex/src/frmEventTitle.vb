' Collects one text value for an event field while reserving a resource, through the text box or
' the on-screen keyboard control. SelectedEventField, SelectedResource and SelectedEvent must be
' set before the form loads, because Load styles the header and buttons and then fills the header
' with the resource name and a status colour. Keyboard clicks and the Enter key feed into the text
' box and the OK check. EventFieldValue exposes the text box contents.
Imports HelperLibrary.Keyboard
Imports HelperLibrary.Keyboard.KeyboardControl
Imports DAEIOBoard.BasicData

Public Class frmEventTitle

#Region "Private Variables"

  Dim m_selectedResource As BDResourceStatus
  Dim m_selectedEvent As BDEvents
  ''' <summary>
  ''' "EventDescription" switches the header to the description message and allows a blank value in
  ''' cmdOK_Click; any other value requires non-blank text.
  ''' </summary>
  Dim m_selectedEventField As String

#End Region

#Region "Public Properties"

  Public Property SelectedEventField() As String
    Get
      Return m_selectedEventField
    End Get
    Set(ByVal value As String)
      m_selectedEventField = value
    End Set
  End Property

  Public Property EventFieldValue() As String
    Get
      Return txtEventFieldValue.Text
    End Get
    Set(ByVal value As String)
      txtEventFieldValue.Text = value
    End Set
  End Property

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

#End Region

#Region "User Interaction"

  Private Sub cmdCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs)
    Try
      ' Setting DialogResult on a modal form closes it and returns Cancel to the caller.
      DialogResult = DialogResult.Cancel
    Catch ex As Exception
      Log.WriteLine(ex)
    End Try
  End Sub

#End Region

#Region "Form Controls"

  Private Sub frmEventTitle_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
    Try
      ' Refocusing on every activation keeps typed and simulated keystrokes going to the text box.
      txtEventFieldValue.Focus()
    Catch ex As Exception
      Log.WriteLine(ex)
    End Try
  End Sub

  Private Sub frmEventTitle_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
    Try

      Log.WriteLine("Loading Resource Selection Form")

      lblError.Text = String.Empty

      globalClass.ResizeFormControls(Me, 16)

      'Apply Global Settings
      GlobalMessages.ApplySettings(GlobalMessages.LabelMessages.ReservingResourceEventTitle, lblHeader)
      GlobalMessages.ApplySettings(GlobalMessages.ButtonMessages.ResourceOK, cmdOK)
      GlobalMessages.ApplySettings(GlobalMessages.ButtonMessages.ResourceBack, cmdCancel)
      GlobalMessages.ApplySettings(GlobalMessages.CustomControls.Keyboard, keyboardControl)

      ' The button is recoloured only when ApplySettings left it at the default Back colour, so a
      ' configured colour is kept.
      If cmdCancel.BackColor = Drawing.Color.FromArgb(GlobalMessages.GetDefaultBackColorArgb(GlobalMessages.ButtonMessages.Back)) Then
        cmdCancel.BackColor = Color.Red
        cmdCancel.ForeColor = Color.White
      End If

      If cmdOK.BackColor = Drawing.Color.FromArgb(GlobalMessages.GetDefaultBackColorArgb(GlobalMessages.ButtonMessages.OK)) Then
        ' Same rule as the Cancel button, with green (0, 176, 80) and white text as the fallback.
        cmdOK.BackColor = Drawing.Color.FromArgb(0, 176, 80)
        cmdOK.ForeColor = Color.White
      End If

      DisplayResourceDetails()

    Catch ex As Exception
      Log.WriteLine(ex)
    End Try
  End Sub

  Private Sub DisplayResourceDetails()

    If SelectedResource IsNot Nothing Then

      ' The description message replaces the title message applied in Load. It must come before
      ' the Replace so the "[Resource Name]" placeholder is filled in whichever text is active.
      If m_selectedEventField = "EventDescription" Then
        GlobalMessages.ApplySettings(GlobalMessages.LabelMessages.ReservingResourceEventDescription, lblHeader)
      End If

      lblHeader.Text = lblHeader.Text.Replace("[Resource Name]", SelectedResource.ResourceName)

      ' The header uses the In Use colour while the event is happening and the Available colour
      ' otherwise.
      If SelectedEvent.Happening Then
        lblHeader.BackColor = Color.FromArgb(GlobalMessages.GetRegistryBackColorArgb(GlobalMessages.LabelMessages.InUse))
      Else
        lblHeader.BackColor = Color.FromArgb(GlobalMessages.GetRegistryBackColorArgb(GlobalMessages.LabelMessages.Available))
      End If

    End If

  End Sub

#End Region

#Region "Keyboard Click Handling"

  Private Sub keyboardControl_KeyboardKeyClick(ByVal sender As Object, ByVal e As KeyboardEventArgs) Handles keyboardControl.KeyboardKeyClick
    Try
      ' Only enabled plain keys (KeyType None) are handled here. Advanced key types are ignored by
      ' this handler.
      If Not e.KeyboardKey Is Nothing AndAlso e.KeyboardKey.Enabled AndAlso e.KeyboardKey.KeyType = AdvancedKeyType.None Then

        'Always focus text
        If Not txtEventFieldValue.Focused Then
          txtEventFieldValue.Focus()
        End If

        ' Focus is set first so that sent keystrokes land in the text box. The match ignores case,
        ' so "clear" or "CLEAR" empties the box instead of being typed.
        If String.Compare(e.KeyboardKey.Value, "Clear", True) = 0 Then
          txtEventFieldValue.ResetText()
        Else
          'Send Keystrokes
          HelperMethods.SendKeyStrokes(keyboardControl, e.KeyboardKey)
        End If
      End If

    Catch ex As Exception
      Log.WriteLine(ex)
    End Try
  End Sub

#End Region

#Region "OK Button"

  Private Sub cmdOK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdOK.Click

    ' Trim makes whitespace count as empty. For example, "   " for a title field shows the error
    ' and keeps the dialog open, while a description may stay blank.
    If Trim(txtEventFieldValue.Text) = "" AndAlso m_selectedEventField <> "EventDescription" Then

      'Move focus back to the text field
      txtEventFieldValue.Focus()

      'Set error message text
      GlobalMessages.ApplySettings(GlobalMessages.LabelMessages.PleaseEnterEventTitle, lblError)

      Exit Sub
    End If

    DialogResult = DialogResult.OK

  End Sub

#End Region

#Region "Text Box Entries"

  Private Sub txtEventFieldValue_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtEventFieldValue.KeyPress
    Try

      'Make [Enter] equivalent to "OK" selection
      If e.KeyChar = ChrW(13) Then
        ' Enter (character 13) runs the same check as clicking OK, so a blank title shows the
        ' error instead of closing the dialog.
        cmdOK_Click(sender, e)
      End If

    Catch ex As Exception
      Log.WriteLine(ex)
    End Try
  End Sub

#End Region

End Class
