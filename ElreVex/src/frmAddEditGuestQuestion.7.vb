' Backs the form for adding or editing a guest question: it keeps the question, custom columns,
' here-to-see profiles and extended properties, and its load handler starts background loading
' while it sets up the controls. CurrentCustomColumn works out which custom column applies.
Imports System.Data.SqlClient
Imports DAEIOBoard.BasicData

Partial Public Class frmAddEditGuestQuestion
    Inherits System.Windows.Forms.Form

#Region " Properties "

    Public Property CurrentQuestionProfileSys As Integer?
    Public Property CurrentQuestionSys As Integer?
    Private Property Questions As List(Of BDQuestion)

    Private Property CurrentQuestion As BDQuestion
    Private Property CustomColumns As List(Of BDCustomColumns)
    Private Property HereToSeeProfiles As List(Of BDGuestHereToSeeProfile)
    Private Property BDExtendedProperties As List(Of BDExtendedProperty)
    Private Property FormLoaded As Boolean

    ''' <summary>
    ''' Uses the question's own column if it has a positive CustomColumnSys and a loaded column.
    ''' Otherwise it matches Sys against the combo box's selected tag, giving Nothing when there is
    ''' no match.
    ''' </summary>
    Private ReadOnly Property CurrentCustomColumn As BDCustomColumns
        Get
            If CurrentQuestion IsNot Nothing AndAlso CurrentQuestion.CustomColumnSys > 0 AndAlso CurrentQuestion.CustomColumn IsNot Nothing Then
                Return CurrentQuestion.CustomColumn
            Else
                Dim CurrentCustomColumnSys As Integer
                ' Controls must be read on the UI thread, so a call from another thread goes
                ' through Invoke, which waits until the lambda sets the variable.
                If Me.InvokeRequired Then
                    Me.Invoke(New MethodInvoker(Sub()
                                                    CurrentCustomColumnSys = Convert.ToInt32(cmbCustomFields.SelectedItemTag)
                                                End Sub))
                Else
                    CurrentCustomColumnSys = Convert.ToInt32(cmbCustomFields.SelectedItemTag)
                End If
                Return CustomColumns.FirstOrDefault(Function(c) c.Sys = CurrentCustomColumnSys)
            End If
        End Get
    End Property

#End Region

    Private Sub frmAddEditGuestQuestion_Load(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            Log.WriteLine("Loading AddEdit Visitor Question From")
            ' The worker runs alongside the rest of this setup.
            bwLoadQuestion.RunWorkerAsync()
            globalClass.ResizeFormControls(Me, 16)
            CorrectingResizedControls()
            ofdVideo.Filter = "Video Files|*.wmv;*.avi;*.mpeg;*.mov;*.mp4|All Files (*.*)|*.*"
            lblError.Text = String.Empty
            FillStaticControls()
            ' Set before HandleControlStates so that call sees the form as loaded.
            FormLoaded = True
            HandleControlStates()
        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub

End Class
