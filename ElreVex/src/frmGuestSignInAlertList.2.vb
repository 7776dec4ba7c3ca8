' Presents a dialog for picking contacts in a multi-user tree control. A caller can pass contact
' ids to the list constructor, and they are applied as the preselection once the control reports
' that its tree is filled. After the dialog closes, ContactToSeeList reads the control's current
' selection. The OK and Cancel buttons only set DialogResult.
Imports HelperLibrary

Public Class frmGuestSignInAlertList
    Private _contactToSeeList As List(Of Integer)

    Public ReadOnly Property ContactToSeeList() As List(Of Integer)
        Get

            ' Rebuilt on every read from the control's selected rows, taking each row's ContactSys
            ' column, so it reflects the user's changes rather than the constructor's list.
            Dim contactList As New List(Of Integer)
            For Each item As MapItem(Of Integer, DataRow) In MultipleUsersUC1.SelectedUsers

                contactList.Add(CInt(item.Value("ContactSys")))
            Next
            Return contactList

        End Get
    End Property


    Private Sub frmGuestSignInAlertList_Activated(sender As Object, e As EventArgs) Handles Me.Activated
        Try


            ' Captions are reassigned from GlobalMessages each time the form is activated.
            cmdCancel.Text = GlobalMessages.GetText(GlobalMessages.ButtonMessages.Cancel)
            cmdOK.Text = GlobalMessages.GetText(GlobalMessages.ButtonMessages.OK)
        Catch ex As Exception
            Main.Log.WriteLine(ex)
        End Try
    End Sub

    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

       

        ' Add any initialization after the InitializeComponent() call.

    End Sub

    Public Sub New(ByVal contactToSeeList As List(Of Integer))

        ' This call is required by the designer.
        InitializeComponent()
        ' Only this constructor hooks the fill event, so the parameterless one never preselects
        ' anything.
        AddHandler MultipleUsersUC1.FillTreeFinished, AddressOf multipleUsersUC_FillTreeFinished

       
        _contactToSeeList = contactToSeeList

        ' Add any initialization after the InitializeComponent() call.

    End Sub

    Private Sub multipleUsersUC_FillTreeFinished(ByVal sender As Object, ByVal e As HelperLibrary.EventArgs(Of Boolean))
        ' A Nothing or empty list leaves the control's selection unchanged.
        If _contactToSeeList Is Nothing OrElse _contactToSeeList.Count <= 0 Then Return
        MultipleUsersUC1.RefreshSelectedUsers(_contactToSeeList)
    End Sub

    Private Sub frmGuestSignInAlertList_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try


            Main.globalClass.ResizeFormControls(Me, 16)

        Catch ex As Exception
            Main.Log.WriteLine(ex)
        End Try
    End Sub
    Private Sub cmdOK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdOK.Click
        Try

            Cursor.Current = Cursors.WaitCursor

            Try

                ' When the form is shown modally, setting DialogResult closes it and returns OK to
                ' the caller.
                Me.DialogResult = Windows.Forms.DialogResult.OK
            Finally
                Cursor.Current = Cursors.Default
            End Try


        Catch ex As Exception

            AdvMessageBox.Show(New Exception("Failed to save question data", ex), "Error", AdvMessageBoxIcon.Error)

        End Try
    End Sub

    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        Try
            Me.DialogResult = Windows.Forms.DialogResult.Cancel

        Catch ex As Exception
            Main.Log.WriteLine(ex)
        End Try
    End Sub

End Class
