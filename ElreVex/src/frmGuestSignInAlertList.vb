' Dialog for picking contacts in a multi-user tree control that returns their ContactSys ids. A
' caller may pass ids to preselect. They are stored and applied only after the control raises
' FillTreeFinished. After an OK close, the caller reads ContactToSeeList, which is built from the
' control's current selection.
Imports System.Data.SqlClient
Imports HelperLibrary


Public Class frmGuestSignInAlertList
    ''' <summary>
    ''' Ids given to the constructor for preselection; the ContactToSeeList property does not read
    ''' them.
    ''' </summary>
    Private _contactToSeeList As List(Of Integer)
    Public ReadOnly Property ContactToSeeList As List(Of Integer)
        Get
            ' This local shadows the field and is rebuilt on every read, so the result shows the
            ' user's current selection.
            Dim _contactToSeeList As New List(Of Integer)
            For Each item As MapItem(Of Integer, DataRow) In MultipleUsersUC1.SelectedUsers
                _contactToSeeList.Add(CInt(item.Value("ContactSys")))
            Next
            Return _contactToSeeList
        End Get
    End Property

    Private Sub frmGuestSignInAlertList_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        Try
            ' Activated runs each time the form gains focus, so the captions are reloaded each
            ' time.
            cmdCancel.Text = GlobalMessages.GetText(GlobalMessages.ButtonMessages.Cancel)
            cmdOK.Text = GlobalMessages.GetText(GlobalMessages.ButtonMessages.OK)
        Catch ex As Exception
            Main.Log.WriteLine(ex)
        End Try
    End Sub

    ''' <summary>
    ''' No FillTreeFinished handler is attached here, so nothing is preselected.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    Public Sub New(contactToSeeList As List(Of Integer))
        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.

        AddHandler MultipleUsersUC1.FillTreeFinished, AddressOf multipleUsersUC_FillTreeFinished
        Me._contactToSeeList = contactToSeeList
    End Sub

    Private Sub multipleUsersUC_FillTreeFinished(ByVal sender As Object, ByVal e As EventArgs(Of Boolean))
        ' A null or empty list leaves the tree's selection as filled.
        If _contactToSeeList IsNot Nothing AndAlso _contactToSeeList.Count > 0 Then
            MultipleUsersUC1.RefreshSelectedUsers(_contactToSeeList)
        End If
    End Sub

    Private Sub frmGuestSignInAlertList_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try

            Main.globalClass.ResizeFormControls(Me, 16.0F)

        Catch ex As Exception
            Main.Log.WriteLine(ex)
        End Try
    End Sub

    Private Sub cmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOK.Click
        Try
            Cursor.Current = Cursors.WaitCursor
            Try
                ' Setting DialogResult closes a modally shown form, after which the caller reads
                ' ContactToSeeList.
                Me.DialogResult = DialogResult.OK
            Finally
                Cursor.Current = Cursors.Default
            End Try
        Catch ex As Exception
            AdvMessageBox.Show(New Exception("Failed to save question data", ex), "Error", AdvMessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        Try
            Me.DialogResult = DialogResult.Cancel
        Catch ex As Exception
            Main.Log.WriteLine(ex)
        End Try
    End Sub
End Class
