' Lets the user choose which groups or staff members a guest profile is here to see, and saves
' that choice. The form fills a checkbox list view from the organization's groups or its staff,
' depending on the option given to the constructor, and pre-checks the ids held in
' _contactToSeeList. A separate "all" checkbox is kept in step with the list. The two check
' handlers are attached only after the list is filled, and each one detaches the other while it
' runs, so neither sets off the other. On OK the profile's stored entries are replaced with the
' checked ids, and showAll records the state of the "all" box.
Option Explicit On

Imports DAEIOBoard
Imports HelperLibrary

Public Class frmGuestToSeeListFilter
    ''' <summary>
    ''' Decides both the list source and the label text; only the constructors set it.
    ''' </summary>
    Private _contactToSeeOption As DAEIOBoard.VisitorContactToSeeOptions
    ''' <summary>
    ''' Ids to pre-check when the list is built, filled by LoadList or by a constructor.
    ''' </summary>
    Private _contactToSeeList As New List(Of Integer)

    '
    'Public Variables.
    '
    Public guestHereToSeeProfileSys As Integer
    ''' <summary>
    ''' Read back by the caller after OK; if it is True before Load, BuildContacts checks the "all"
    ''' box and with it every item.
    ''' </summary>
    Public showAll As Boolean


    Public ReadOnly Property ContactToSeeOption() As DAEIOBoard.VisitorContactToSeeOptions
        Get
            Return _contactToSeeOption
        End Get

    End Property

    ''' <summary>
    ''' Builds a new list of the Tag ids of the checked items, or returns an empty list when the
    ''' "all" box is checked, so an empty result alone does not tell "all" from "none"; showAll
    ''' tells them apart.
    ''' </summary>
    Public ReadOnly Property ContactToSeeList() As System.Collections.Generic.List(Of Integer)
        Get
            Dim returnlist As New List(Of Integer)
            If chkAllEntities.Checked = False Then
                For i As Integer = 0 To Me.lsvContacts.Items.Count - 1

                    If lsvContacts.Items(i).Checked = True Then
                        returnlist.Add(Convert.ToInt32(lsvContacts.Items(i).Tag))
                    End If
                Next
            End If
            Return returnlist
        End Get
    End Property

    '=====================================================================
    '
    'Private Events.
    '
    '=====================================================================
    Private Sub frmGuestToSeeListFilter_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        Try

            ' Captions are reapplied every time the form is activated.
            cmdCancel.Text = GlobalMessages.GetText(GlobalMessages.ButtonMessages.Cancel)
            cmdOK.Text = GlobalMessages.GetText(GlobalMessages.ButtonMessages.OK)


        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub

    Public Sub New(ByVal contactToSeeOption As VisitorContactToSeeOptions)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        _contactToSeeOption = contactToSeeOption
        LoadList()
    End Sub

    Public Sub New(ByVal contactToSeeOption As VisitorContactToSeeOptions, ByVal contactToSeeList As List(Of Integer))

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        _contactToSeeOption = contactToSeeOption
        ' The field refers to the caller's list object itself, and its ids are pre-checked when
        ' the list is built.
        _contactToSeeList = contactToSeeList
        
        
    End Sub

    Private Sub frmGuestToSeeListFilter_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            If _contactToSeeOption = VisitorContactToSeeOptions.Group Then
                lblFilterContacts.Text = "Filter Groups:"
            Else
                lblFilterContacts.Text = "Filter Staff:"
            End If
            ' The checkbox is adjusted after this call, so the size and offset below are applied
            ' on top of whatever the resize gives it.
            globalClass.ResizeFormControls(Me, 16.0!)

            chkAllEntities.Width = 15
            chkAllEntities.Height = 15
            chkAllEntities.Location = New Point(chkAllEntities.Location.X, chkAllEntities.Location.Y + 5)

            ' Cleared before BuildContacts attaches the CheckedChanged handler, so this change
            ' does not uncheck any items.
            chkAllEntities.Checked = False

            BuildContacts()

        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub

    Public Sub LoadList()

        Try

            ' Without a profile key there is nothing to read, and _contactToSeeList is left as it
            ' was.
            If guestHereToSeeProfileSys <= 0 Then Return

            Dim dsStaffgroups As DataSet = daBoard.GetGuestHereToSeeProfileDetails(guestHereToSeeProfileSys)
            ' Replaced only once the query has run, so a Nothing result leaves an empty
            ' pre-checked set rather than older ids.
            _contactToSeeList = New List(Of Integer)

            If dsStaffgroups Is Nothing Then Return
            For Each row As DataRow In dsStaffgroups.Tables(0).Rows
                _contactToSeeList.Add(CType(row("EntitySys"), Integer))
            Next row

        Catch ex As Exception
            Log.WriteLine(ex)
            AdvMessageBox.Show(ex, "Error Loading List", AdvMessageBoxIcon.Warning)
        End Try
    End Sub

    Private Sub cmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOK.Click
        Try

            Cursor.Current = Cursors.WaitCursor
            Try
                Me.showAll = chkAllEntities.Checked
                saveSelectedValues()

                Me.DialogResult = DialogResult.OK

            Finally
                Cursor.Current = Cursors.Default
            End Try
        Catch ex As Exception
            ' On failure DialogResult stays unset, so the dialog remains open.
            AdvMessageBox.Show(New Exception("Failed to save question data", ex), "Error", AdvMessageBoxIcon.Warning)
        End Try
    End Sub

    Public Sub saveSelectedValues()
        ' Replaces rather than merges: every stored entry for the profile is removed, then one row
        ' is inserted per checked item, so with nothing checked the profile ends up with no
        ' entries.
        daBoard.DeleteGuestHereToSeeProfileDetails(guestHereToSeeProfileSys)
        For Each item As ListViewItem In Me.lsvContacts.CheckedItems
            daBoard.InsertGuestHereToSeeProfileDetails(Me.guestHereToSeeProfileSys, CType(item.Tag, Integer))
        Next

    End Sub

    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        Try

            Me.DialogResult = Windows.Forms.DialogResult.Cancel

        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub

    Private Sub BuildContacts()
        Try

            lsvContacts.SuspendLayout()

            ' Clear removes the columns as well as the items, so the two columns below are not
            ' added twice.
            lsvContacts.Clear()

            lsvContacts.View = View.Details
            lsvContacts.MultiSelect = False
            lsvContacts.CheckBoxes = True
            lsvContacts.FullRowSelect = True
            Dim colHeader As Object

            colHeader = New ColumnHeader()
            colHeader.Text = ""
            colHeader.TextAlign = HorizontalAlignment.Center
            colHeader.Width = 40
            lsvContacts.Columns.Add(colHeader)

            colHeader = New ColumnHeader()
            colHeader.Text = "Name"
            colHeader.TextAlign = HorizontalAlignment.Center
            colHeader.Width = lsvContacts.Width - 70
            lsvContacts.Columns.Add(colHeader)

            If _contactToSeeOption = VisitorContactToSeeOptions.Group Then
                ' Groups or staff are chosen by the option; the organization key is appended next.
                g_strSQL = "EXECUTE eb_GetOrganizationGroups @OrganizationSys = "
            Else
                g_strSQL = "EXEC eb_GetUserStatuses @UserTypeSys = 1, @OrganizationSys = "
            End If
            g_strSQL = g_strSQL & o.DataAccess.DBInNum(g_OrganizationSys, False)

            Dim dsContacts As DataSet = o.DataAccess.LoadSQLFromWeb(g_strSQL)

            ' A load error is shown but does not stop the method; if no table came back, the next
            ' check exits.
            If Not o.DataAccess.exFromLoadSQL Is Nothing Then
                AdvMessageBox.Show(o.DataAccess.exFromLoadSQL)
            End If
            If dsContacts.Tables.Count = 0 Then Exit Sub

            Dim li As ListViewItem

            For Each row As DataRow In dsContacts.Tables(0).Rows
                li = New ListViewItem
                ' The first column holds only the checkbox, the name goes in a subitem, and Tag
                ' holds the group or contact id used for pre-checking and saving.
                li.Text = ""

                If _contactToSeeOption = VisitorContactToSeeOptions.Group Then


                    li.SubItems.Add(o.DataAccess.DBOStr(row("Name")))
                    li.Tag = o.DataAccess.DBOLong(row("GroupSys"))
                Else
                    li.SubItems.Add(o.DataAccess.DBOStr(row("FirstName")) & " " & o.DataAccess.DBOStr(row("LastName")))
                    li.Tag = o.DataAccess.DBOLong(row("ContactSys"))

                End If

                ' An item starts checked only if its id is in _contactToSeeList.
                li.Checked = _contactToSeeList.Contains(CType(li.Tag, Integer))

                lsvContacts.Items.Add(li)

            Next

            ' Attached only now, so the Checked values set while filling the list run neither
            ' handler.
            AddHandler lsvContacts.ItemCheck, AddressOf lsvContacts_ItemCheck
            AddHandler chkAllEntities.CheckedChanged, AddressOf chkAllEntities_CheckedChanged

            ' For example, with 3 items all pre-checked, 3 = 3 and the box is checked; with no
            ' items, 0 = 0 checks it too. Setting it runs chkAllEntities_CheckedChanged, which
            ' checks every item.
            If showAll Or lsvContacts.CheckedItems.Count = lsvContacts.Items.Count Then
                chkAllEntities.Checked = True
                showAll = True
            Else
                showAll = False
            End If

            lsvContacts.ResumeLayout()
        Catch ex As Exception
            Log.WriteLine(ex)
            AdvMessageBox.Show(ex, "Error", AdvMessageBoxIcon.Warning)
        End Try
    End Sub

    Private Sub lsvContacts_ItemCheck(sender As Object, e As ItemCheckEventArgs)
        Try
            ' Detached so that setting the "all" box here does not check or uncheck every item.
            RemoveHandler chkAllEntities.CheckedChanged, AddressOf chkAllEntities_CheckedChanged
            ' The item's own state is updated only after this event.
            If e.NewValue = CheckState.Checked AndAlso lsvContacts.CheckedItems.Count + 1 = lsvContacts.Items.Count Then
                ' For example, with 5 items of which 4 are checked, checking the fifth gives 4 + 1
                ' = 5 and the box is checked; unchecking any item clears the box while the other
                ' items keep their state.
                chkAllEntities.Checked = True
            ElseIf e.NewValue = CheckState.Unchecked Then
                chkAllEntities.Checked = False
            End If
            AddHandler chkAllEntities.CheckedChanged, AddressOf chkAllEntities_CheckedChanged
        Catch ex As Exception
            Log.WriteLine(ex)
            AdvMessageBox.Show(ex, "Error", AdvMessageBoxIcon.Warning)
        End Try
    End Sub

    Private Sub chkAllEntities_CheckedChanged(sender As Object, e As EventArgs)
        Try
            ' Detached so that each item change below does not run ItemCheck and flip the "all"
            ' box partway through the loop.
            RemoveHandler lsvContacts.ItemCheck, AddressOf lsvContacts_ItemCheck
            For i = 0 To lsvContacts.Items.Count - 1
                lsvContacts.Items(i).Checked = chkAllEntities.Checked
            Next
            AddHandler lsvContacts.ItemCheck, AddressOf lsvContacts_ItemCheck
            ' showAll follows the box, so OK saves whatever the user last chose here.
            showAll = Me.chkAllEntities.Checked
        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub
End Class
