''' <summary>
''' Lets the user pick a status from the list of available statuses, for a status button that has
''' no status of its own. The In status is set at once; any other goes on to the status details.
''' </summary>
Public Class frmStatusSelection

#Region "Form Level Events"

    Private Sub frmStatusSelection_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            Log.WriteLine(Globals.MsgLoadStatusSelectionForm)
            globalClass.ResizeFormControls(Me, 16)
            Main.o.LoadForm.MainBackground(Me)

            ' The current g_lngStatusSys is passed along when the combo is filled.
            globalClass.FillStatusCombo(cboStatus, CStr(g_lngStatusSys), False)
        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Texts are applied on each activation, not only on load, so they are set again whenever the
    ''' form comes back to the front.
    ''' </summary>
    Private Sub frmStatusSelection_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        Try
            GlobalMessages.ApplySettings(GlobalMessages.ButtonMessages.Back, cmdBack, True)
            GlobalMessages.ApplySettings(GlobalMessages.ButtonMessages.Next_, cmdNext, True)
            GlobalMessages.ApplySettings(GlobalMessages.LabelMessages.CounterLabel, lblCounter, False)
            GlobalMessages.ApplySettings(GlobalMessages.LabelMessages.StatusLabels, lblStatus, False)
        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub

#End Region

#Region "Buttons"

    ''' <summary>
    ''' Nothing happens unless the selected item is a BDStatus. The choice is stored in the shared
    ''' g_lngStatusSys before either path runs, so the next form reads it from there.
    ''' </summary>
    Private Sub cmdNext_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdNext.Click
        Try
            Dim objStatus As DAEIOBoard.BasicData.BDStatus = TryCast(cboStatus.SelectedItem, DAEIOBoard.BasicData.BDStatus)
            If objStatus Is Nothing Then Exit Sub

            g_lngStatusSys = objStatus.StatusSys

            ' The In status is applied at once only while the logged-in form exists; otherwise,
            ' including In with no logged-in form, the status detail form opens with the chosen
            ' status.
            If g_lngStatusSys = g_lngInStatusSys AndAlso LoggedInForm IsNot Nothing Then
                LoggedInForm.UpdateStatus(g_lngStatusSys)
            Else
                o.LoadForm.StatusDetail(False)
            End If

            ' Reached on both paths, so the form closes whichever form takes over.
            CloseForm()
        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Goes back to the logged-in form without changing g_lngStatusSys.
    ''' </summary>
    Private Sub cmdBack_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdBack.Click
        Try
            o.LoadForm.LoggedIn(Nothing)
            CloseForm()
        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub

    Private Sub cboStatus_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboStatus.SelectedIndexChanged
        Try
            ' Any choice restarts the auto log-off countdown.
            If LoggedInForm IsNot Nothing Then LoggedInForm.logOffCounter = g_AutoLogOffAfter
        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub

#End Region

#Region "Public"

    Public Sub SetCounterLabelText(ByVal value As String)
        lblCounter.Text = value
    End Sub

    ''' <summary>
    ''' Clears the shared StatusSelectionForm reference after closing, so nothing keeps using a
    ''' closed form.
    ''' </summary>
    Public Sub CloseForm()
        Me.Close()
        StatusSelectionForm = Nothing
    End Sub

#End Region

End Class
