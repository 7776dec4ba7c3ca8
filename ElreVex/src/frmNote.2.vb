''' <summary>
''' Shows a note's sent date, sender and message text, which callers set through FillNoteData and
''' SetCounterLabelText. Each time the form is activated it reapplies button and label settings from
''' GlobalMessages. Closing it, by the back button or by CloseForm, also sets Main.NoteForm to
''' Nothing, so the shared reference does not outlive the closed form.
''' </summary>
Public Class frmNote
#Region "Private"
    Private Sub cmdBack_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdBack.Click
        Try
            Me.Close()
            ' Clearing the shared reference after Close tells other code that no note form is
            ' open. CloseForm repeats these same two steps.
            Main.NoteForm = Nothing

        Catch ex As Exception
            Main.Log.WriteLine(ex)
        End Try

    End Sub
#End Region

#Region "Public"
    Public Sub FillNoteData(ByVal strDateSent As String, ByVal strFrom As String, ByVal strMessage As String)
        Me.lblSentDate.Text = strDateSent
        Me.lblFromValue.Text = strFrom
        Me.txtMessage.Text = strMessage
        ' Puts the caret at the start with nothing selected, so the message text does not appear
        ' highlighted.
        Me.txtMessage.Select(0, 0)

    End Sub

#End Region

    Private Sub frmNote_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Activated

        Try
            GlobalMessages.ApplySettings(GlobalMessages.ButtonMessages.Back, Me.cmdBack, True)
            GlobalMessages.ApplySettings(GlobalMessages.LabelMessages.CounterLabel, Me.lblCounter, False)
            GlobalMessages.ApplySettings(GlobalMessages.LabelMessages.Sent, Me.lblSent, True)
            GlobalMessages.ApplySettings(GlobalMessages.LabelMessages.From, Me.lblFrom, True)
            GlobalMessages.ApplySettings(GlobalMessages.LabelMessages.Message, Me.lblMessage, True)
            ' The value labels use the same message keys as their caption labels, but pass False
            ' as the last argument.
            GlobalMessages.ApplySettings(GlobalMessages.LabelMessages.Sent, Me.lblSentDate, False)
            GlobalMessages.ApplySettings(GlobalMessages.LabelMessages.From, Me.lblFromValue, False)

        Catch ex As Exception
            Main.Log.WriteLine(ex)
        End Try

    End Sub
    Private Sub frmNote_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Try
            Main.Log.WriteLine("Loading Note Form")
            ' Any error here is logged rather than raised, so the form still loads.
            Main.globalClass.ResizeFormControls(Me, 16)
        Catch ex As Exception
            Main.Log.WriteLine(ex)
        End Try
    End Sub

    Public Sub SetCounterLabelText(ByVal value As String)
        Me.lblCounter.Text = value
    End Sub

    Public Sub CloseForm()
        Me.Close()
        Main.NoteForm = Nothing
    End Sub
End Class
