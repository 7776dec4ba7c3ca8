''' <summary>
''' Shows one note, with its sent date, sender, message and a counter label. Callers fill it through
''' FillNoteData and SetCounterLabelText. Each activation reapplies the text settings to the labels
''' and back button, and loading scales the controls. Both ways of closing the form also clear
''' NoteForm.
''' </summary>
Public Class frmNote


    Private Sub cmdBack_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdBack.Click
        Try
            Me.Close()
            ' NoteForm is cleared after closing, just as CloseForm does, so the shared reference
            ' no longer points at a closed form.
            NoteForm = Nothing
        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub

    Public Sub FillNoteData(ByVal strDateSent As String, ByVal strFrom As String, ByVal strMessage As String)
        lblSentDate.Text = strDateSent
        lblFromValue.Text = strFrom
        txtMessage.Text = strMessage

        ' Putting the caret at the start with no selection keeps the newly assigned text from
        ' showing as highlighted.
        txtMessage.Select(0, 0)
    End Sub

    Private Sub frmNote_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Activated
        Try
            ' This runs on every activation, not only the first one.
            ApplySettings(ButtonMessages.Back, cmdBack, True)
            ApplySettings(LabelMessages.CounterLabel, lblCounter, False)
            ApplySettings(LabelMessages.Sent, lblSent, True)
            ApplySettings(LabelMessages.From, lblFrom, True)
            ApplySettings(LabelMessages.Message, lblMessage, True)

            ApplySettings(LabelMessages.Sent, lblSentDate, False)
            ApplySettings(LabelMessages.From, lblFromValue, False)
        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub

    Private Sub frmNote_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            Log.WriteLine("Loading Note Form")

            globalClass.ResizeFormControls(Me, 16)
        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub

    Public Sub SetCounterLabelText(ByVal value As String)
        lblCounter.Text = value
    End Sub

    Public Sub CloseForm()
        Me.Close()
        NoteForm = Nothing
    End Sub

End Class
