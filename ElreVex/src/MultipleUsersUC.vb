' Shows the organization's users in a tree under their groups, lets users be ticked, and keeps the
' ticked users in a list sorted by UserSys. Init loads groups, users and statuses in one query
' batch on the UI thread. It builds one silver node per group plus an "All" node with Id 0, then
' starts the background worker. The worker sorts each user row into the per-group buckets in
' groupedUsers, and on completion FillTree turns those buckets into user nodes with status colors,
' ticking the users already selected. Ticking a node updates m_selectedUsers, raises
' EventUserSelectionChanged and copies the tick onto every other node of the same user.
Imports HelperLibrary
Imports HelperLibrary.TreeList
Imports DAEIOBoard.BasicData

Public Class MultipleUsersUC

#Region " Variables "

    ''' <summary>
    ''' Group rows from the first result set of Init's query batch.
    ''' </summary>
    Private dtGroups As DataTable
    ''' <summary>
    ''' User rows from the second result set. The worker distributes them into groupedUsers, and
    ''' FillTree looks up a user's status here by UserSys.
    ''' </summary>
    Private dtUsers As DataTable
    ''' <summary>
    ''' Status definitions from the third result set. FillTree reads each status's ColorCode by
    ''' StatusSys.
    ''' </summary>
    Private dtStatuses As DataTable

    ''' <summary>
    ''' Read by FillTree, which hides the Status column when this is False. The setter is protected,
    ''' so only this class or a subclass sets it.
    ''' </summary>
    Private m_ShowStatusColumn As Boolean
    Private m_isInitialized As Boolean
    ''' <summary>
    ''' When False, FillTree leaves out the row whose UserSys equals the current user's.
    ''' </summary>
    Private m_ShowMyself As Boolean

    Private groupLastNameHeader As TreeListColumn
    Private FirstNameHeader As TreeListColumn
    Private StatusHeader As TreeListColumn

    'List of users which are currently in the bottom selected user list of the window.
    Private m_selectedUsers As New MapArrayList(Of Integer, DataRow)
    ''' <summary>
    ''' Maps a group Id to that group's users, each inner list keyed by UserSys and kept sorted by
    ''' BinaryAdd so BinarySearch can find entries. Init creates the empty buckets on the UI thread,
    ''' bWorker_DoWork fills them on the worker thread, and FillTree reads them only after the
    ''' worker has completed.
    ''' </summary>
    Private groupedUsers As New MapArrayList(Of Integer, MapArrayList(Of Integer, DataRow))


#End Region

#Region " Events "

    ''' <summary>
    ''' Raised from tlvUsers_NodeCheckStateChanged with the user's row, plus True when the user was
    ''' added to the selection or False when removed.
    ''' </summary>
    Public Event EventUserSelectionChanged As EventHandler(Of EventArgs(Of DataRow, Boolean))
    Public Event UseWaitCursorChanged As EventHandler(Of EventArgs(Of Boolean))
    ''' <summary>
    ''' Raised at the end of FillTree. The argument is True if at least one group node kept user
    ''' nodes.
    ''' </summary>
    Public Event FillTreeFinished As EventHandler(Of EventArgs(Of Boolean))

#End Region

#Region "Properties"

    ''' <summary>
    ''' Set to True at the start of Init, before the query runs, so the Load handler does not call
    ''' Init again even if that query failed.
    ''' </summary>
    Public Property IsInitialized As Boolean
        Get
            Return m_isInitialized
        End Get
        Protected Set(ByVal value As Boolean)
            m_isInitialized = value
        End Set
    End Property

    Public Property ShowStatusColumn As Boolean
        Get
            Return m_ShowStatusColumn
        End Get
        Protected Set(ByVal value As Boolean)
            m_ShowStatusColumn = value
        End Set
    End Property

    ''' <summary>
    ''' True while the worker is sorting users into groups; Init does nothing during that time.
    ''' </summary>
    Public ReadOnly Property IsBusy As Boolean
        Get
            Return bWorker.IsBusy
        End Get
    End Property

    <System.ComponentModel.DefaultValue(False)>
    Public Property ShowMyself As Boolean
        Get
            Return m_ShowMyself
        End Get
        Set(ByVal value As Boolean)
            m_ShowMyself = value
        End Set
    End Property

    Public Property AllowCheckBoxEdit As Boolean
        Get
            Return tlvUsers.AllowCheckBoxEdit
        End Get
        Set(value As Boolean)
            tlvUsers.AllowCheckBoxEdit = value
        End Set
    End Property

    ''' <summary>
    ''' The getter hands out the live list, so a caller's changes show up in the next FillTree. The
    ''' setter replaces the list and immediately re-ticks the visible user nodes to match it.
    ''' </summary>
    Public Property SelectedUsers As MapArrayList(Of Integer, DataRow)
        Get
            Return m_selectedUsers
        End Get
        Set(value As MapArrayList(Of Integer, DataRow))
            m_selectedUsers = value
            RefreshSelectedUsers()
        End Set
    End Property

#End Region

    Public Sub New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        AddHeaders()
    End Sub

    ''' <summary>
    ''' Called once from the constructor. FillTree uses StatusHeader to hide the status column, so
    ''' these fields must be set before any fill. The columns are added in the order of the cells
    ''' FillTree sets on each user node: last name, first name, status.
    ''' </summary>
    Public Sub AddHeaders()
        tlvUsers.BeginInit()

        groupLastNameHeader = New TreeListColumn("Group / Last Name")
        FirstNameHeader = New TreeListColumn("First Name")
        StatusHeader = New TreeListColumn("Status")

        groupLastNameHeader.Caption = "Group / Last Name"
        groupLastNameHeader.AutoSize = True
        groupLastNameHeader.MinWidth = 170
        groupLastNameHeader.AutoSizeRatio = 40
        groupLastNameHeader.Width = 220

        FirstNameHeader.Caption = "First Name"
        FirstNameHeader.AutoSize = True
        FirstNameHeader.MinWidth = 100
        FirstNameHeader.AutoSizeRatio = 30
        FirstNameHeader.Width = 100

        StatusHeader.Caption = "Status"
        StatusHeader.AutoSize = True
        StatusHeader.MinWidth = 100
        StatusHeader.AutoSizeRatio = 30
        StatusHeader.Width = 100

        tlvUsers.Columns.AddRange({groupLastNameHeader, FirstNameHeader, StatusHeader})

        tlvUsers.EndInit()
    End Sub

    Public Sub Init()
        ' If a fill is already running, Init does nothing: groupedUsers is not cleared while the
        ' worker reads it, and no second fill starts.
        If bWorker.IsBusy() Then Return
        Try
            tlvUsers.Update()
            tlvUsers.Nodes.Clear()
            groupedUsers.Clear()

            Me.UseWaitCursor = True

            IsInitialized = True

            Dim strSQL As String

            ' The three EXEC statements are sent as one newline-separated batch, each with the
            ' organization number formatted by DBInNum, and come back as three result sets.
            strSQL = String.Format("EXEC dbo.eb_GetOrganizationGroups @OrganizationSys= {0}", Main.o.DataAccess.DBInNum(Main.g_OrganizationSys, False))
            strSQL += Environment.NewLine + String.Format("EXEC dbo.eb_GetUserStatuses @OrganizationSys= {0}", Main.o.DataAccess.DBInNum(Main.g_OrganizationSys, False))
            strSQL += Environment.NewLine + String.Format("EXEC dbo.eb_GetAvailableStatuses @OrganizationSys= {0}", Main.o.DataAccess.DBInNum(Main.g_OrganizationSys, False))

            Dim ds As DataSet = Main.o.DataAccess.LoadSQLFromWeb(strSQL)

            Dim index As Integer = -1

            ' The result sets are looked up by the default names a DataSet gives unnamed tables in
            ' order. If a name is missing, the field keeps the table from the previous Init.
            index = ds.Tables.IndexOf("Table")
            If index > -1 Then
                dtGroups = ds.Tables(index)
            End If

            index = ds.Tables.IndexOf("Table1")
            If index > -1 Then
                dtUsers = ds.Tables(index)
            End If

            index = ds.Tables.IndexOf("Table2")
            If index > -1 Then
                Me.dtStatuses = ds.Tables(index)
            End If

            ' Each group becomes a top-level node whose Id is its GroupSys, with an empty bucket
            ' in groupedUsers under the same key, so the worker and FillTree can find the bucket
            ' from the node Id.
            Dim groups As List(Of BDGroup) = ds.ToList(Of BDGroup)()
            Dim n As Node

            If groups IsNot Nothing Then
                For Each bdg As BDGroup In groups
                    n = New Node
                    n.SetData({New Cell(bdg.Name), New Cell})
                    n.RowFormat = New TextFormatting
                    n.RowFormat.BackColor = Color.Silver
                    n.Id = bdg.GroupSys
                    n.ImageId = 0
                    n.CheckBoxStyle = CheckBoxStyles.None
                    n.CheckBoxType = CheckBoxTypes.Square
                    tlvUsers.Nodes.Add(n)
                    groupedUsers.BinaryAdd(New MapItem(Of Integer, MapArrayList(Of Integer, DataRow))(n.Id, New MapArrayList(Of Integer, DataRow)))
                Next
            End If

            'All-Group (0)
            n = New Node
            ' Id 0 is the bucket the worker fills with every user, whatever groups that user
            ' belongs to.
            n.SetData({New Cell("All"), New Cell})
            n.RowFormat = New TextFormatting
            n.RowFormat.BackColor = Color.Silver
            n.Id = 0
            n.ImageId = 0
            n.CheckBoxStyle = CheckBoxStyles.None
            n.CheckBoxType = CheckBoxTypes.Square
            tlvUsers.Nodes.Add(n)
            groupedUsers.BinaryAdd(New MapItem(Of Integer, MapArrayList(Of Integer, DataRow))(n.Id, New MapArrayList(Of Integer, DataRow)))

            ' Init has returned above if a fill was already running, so this starts one.
            If Not bWorker.IsBusy() Then
                Me.UseWaitCursor = True
                ' Checkbox editing stays off until the worker completes without error, so nodes
                ' cannot be ticked while the groups are being refilled.
                tlvUsers.AllowCheckBoxEdit = False
                bWorker.RunWorkerAsync()
            End If

            tlvUsers.EndUpdate()
        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Runs on the UI thread after the worker completes. Rebuilds the children of every group node
    ''' from groupedUsers, colors the status cells, ticks already selected users, drops groups that
    ''' ended up empty and sorts the tree.
    ''' </summary>
    Private Sub FillTree()
        Try

            Dim hasItems As Boolean = False
            Dim selectRows() As DataRow = Nothing

            tlvUsers.SuspendLayout()
            tlvUsers.BeginUpdate()

            ' Hide Statuscolumn
            If Not m_ShowStatusColumn Then
                StatusHeader.VisibleIndex = -1
            End If

            ' Fill Users into Nodes
            Dim groupNode As Node
            Dim index As Integer
            ' Walks backwards because empty group nodes are removed inside the loop; removing node
            ' i only shifts nodes that were already visited.
            For i As Integer = tlvUsers.Nodes.Count - 1 To 0 Step -1
                groupNode = tlvUsers.Nodes(i)
                groupNode.Nodes.Clear()
                If groupNode.Id >= 0 Then
                    Dim userNode As Node
                    index = groupedUsers.BinarySearch(Convert.ToInt32(groupNode.Id))

                    'Index is >= 0 only if there are users for this row
                    If index >= 0 Then

                        ' Add Users of the group
                        For Each row As MapItem(Of Integer, DataRow) In groupedUsers(index).Value
                            ' With ShowMyself False, the row whose UserSys matches the current
                            ' user's is skipped, so that user gets no node in any group.
                            If (ShowMyself OrElse Not row.Value("UserSys") = o.CurrentUser.UserSys) Then
                                Dim stausCell As New Cell(row.Value("Status"))
                                If stausCell.CellFormat Is Nothing Then
                                    stausCell.CellFormat = New TextFormatting
                                End If

                                ' When the row carries no status caption, the status text and
                                ' StatusSys are taken from the first dtUsers row with the same
                                ' UserSys and written back into the row.
                                If String.IsNullOrEmpty(Convert.ToString(stausCell.Caption)) Then
                                    Dim sel As DataRow = Nothing
                                    ' Check Status of User
                                    selectRows = dtUsers.Select("UserSys='" & row.Value("UserSys") & "'")
                                    If Not selectRows Is Nothing And selectRows.Length > 0 Then
                                        sel = selectRows(0)
                                    End If
                                    If Not sel Is Nothing Then
                                        stausCell.Caption = Convert.ToString(sel("Status"))
                                        row.Value("StatusSys") = sel("StatusSys")
                                    End If
                                End If

                                selectRows = Nothing
                                ' A row with a null StatusSys gets an empty match array, so no
                                ' color is applied. Otherwise the status definition is looked up
                                ' by StatusSys.
                                selectRows = If(IsDBNull(row.Value("StatusSys")), New DataRow() {}, dtStatuses.Select("StatusSys='" & row.Value("StatusSys") & "'"))
                                Dim statusRow As DataRow = Nothing
                                If Not selectRows Is Nothing And selectRows.Length > 0 Then
                                    statusRow = selectRows(0)
                                End If

                                If Not statusRow Is Nothing Then
                                    ' A ColorCode that cannot be parsed falls back to White.
                                    stausCell.CellFormat.BackColor = ExtendedGraphics.ParseColor(Main.o.DataAccess.DBOStr(statusRow("ColorCode")), Color.White)

                                    ' If the background has the same red, green and blue values as
                                    ' the text color, the text color is replaced by its inverted
                                    ' color so the caption stays readable against the background.
                                    If stausCell.CellFormat.BackColor <> Color.Empty Then
                                        If stausCell.CellFormat.BackColor.R = stausCell.CellFormat.ForeColor.R Then
                                            If stausCell.CellFormat.BackColor.G = stausCell.CellFormat.ForeColor.G Then
                                                If stausCell.CellFormat.BackColor.B = stausCell.CellFormat.ForeColor.B Then
                                                    stausCell.CellFormat.ForeColor = ExtendedGraphics.InvertColor(stausCell.CellFormat.ForeColor)
                                                End If
                                            End If
                                        End If
                                    End If
                                End If

                                userNode = New Node()
                                userNode.RowFormat = New TextFormatting
                                userNode.RowFormat.BackColor = Color.Bisque
                                userNode.SetData({New Cell(row.Value("LastName")), New Cell(row.Value("FirstName")), stausCell})
                                ' Tag holds the user's DataRow; the check handler and both
                                ' RefreshSelectedUsers overloads read UserSys and ContactSys from
                                ' it. Id is the UserSys key of the bucket entry.
                                userNode.Tag = row.Value
                                userNode.Id = row.Key
                                userNode.CheckBoxStyle = CheckBoxStyles.None
                                userNode.CheckBoxType = CheckBoxTypes.Square
                                groupNode.Nodes.Add(userNode)
                                ' Every new user node starts unchecked. It is then checked if any
                                ' selected user has the same ContactSys.
                                userNode.ChangeCheckBoxToNext(TreeListViewAction.MouseClick, CheckState.Unchecked)

                                'hier loop durch die markierten user durchgehen und dementsprechend den checkbox status setzen
                                If m_selectedUsers IsNot Nothing AndAlso m_selectedUsers.Count > 0 Then
                                    For Each selectedRow As MapItem(Of Integer, DataRow) In m_selectedUsers
                                        If selectedRow.Value("ContactSys") = row.Value("ContactSys") Then
                                            userNode.ChangeCheckBoxToNext(TreeListViewAction.MouseClick, CheckState.Checked)
                                            Exit For
                                        End If
                                    Next
                                End If
                            End If
                        Next
                    End If
                    ' Always expand "All-Group"
                    If groupNode.Id = 0 Then
                        ' Selecting and focusing the All node makes it the current node after the
                        ' fill.
                        groupNode.Expand()
                        tlvUsers.SelectNode(groupNode)
                        tlvUsers.FocusedNode = groupNode
                    End If
                End If

                ' Remove groups without Users
                If groupNode.Nodes.Count = 0 Then
                    ' Groups left without user nodes are removed, including groups whose only
                    ' member was hidden by ShowMyself. The All node is removed too if no user is
                    ' shown.
                    tlvUsers.Nodes.Remove(groupNode)
                Else
                    hasItems = True
                End If
            Next i

            tlvUsers.Sort()
            tlvUsers.EndUpdate()
            tlvUsers.ResumeLayout()

            ' hasItems is False when every group was removed, which tells listeners the tree is
            ' empty.
            RaiseEvent FillTreeFinished(Me, New EventArgs(Of Boolean)(hasItems))

            If Not Me.IsDisposed Then
                ' Posted with BeginInvoke so the width change runs after the current message is
                ' handled. Each fill widens the list by one more pixel.
                Me.BeginInvoke(New MethodInvoker(AddressOf AdjustUsersControlWidth))
            End If
        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub

    Private Sub AdjustUsersControlWidth()
        tlvUsers.Width += 1
    End Sub

    Private Sub bWorker_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles bWorker.DoWork

        ' A cancelled run returns with e.Cancel set, and the completion handler then skips
        ' FillTree.
        If bWorker.CancellationPending Then
            e.Cancel = True
            Exit Sub
        End If

        If bWorker.CancellationPending Then
            e.Cancel = True
            Exit Sub
        End If

        If Me.dtUsers IsNot Nothing AndAlso Me.dtUsers.Rows.Count > 0 Then

            ' Verteilung der User auf die Gruppen

            For Each group As MapItem(Of Integer, MapArrayList(Of Integer, DataRow)) In groupedUsers

                For Each r As DataRow In Me.dtUsers.Rows

                    ' Rows with an empty UserName are not placed in any group.
                    If Not String.IsNullOrEmpty(r("UserName")) Then
                        ' A user already in this bucket is not added twice.
                        Dim userIndex As Integer = group.Value.BinarySearch(Convert.ToInt32(r("UserSys")))
                        If userIndex < 0 Then
                            ' Group 1 takes users whose MyFriend flag is True, and group 0 takes
                            ' every user. Any other group takes users whose GroupSysList, split on
                            ' '|' or space, contains the group key as text. For example,
                            ' GroupSysList "4|9" puts the user into groups 4 and 9 besides group
                            ' 0.
                            If (group.Key = 1 AndAlso CBool(r("MyFriend"))) OrElse group.Key = 0 OrElse Array.IndexOf(Convert.ToString(r("GroupSysList")).Split("|"c, " "c), group.Key.ToString) >= 0 Then
                                group.Value.BinaryAdd(New MapItem(Of Integer, DataRow)(CInt(r("UserSys")), r))
                            End If
                        End If
                    End If
                Next r

            Next group
        End If
    End Sub

    ''' <summary>
    ''' If this arrives off the UI thread, it re-posts itself through BeginInvoke, because FillTree
    ''' touches the controls. On error the exception is logged and checkbox editing stays off, and
    ''' the tree keeps only its group nodes without users.
    ''' </summary>
    Private Sub bWorker_RunWorkerCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bWorker.RunWorkerCompleted
        Try
            If e.Cancelled OrElse Me.IsDisposed Then
                Exit Sub
            End If

            If Me.InvokeRequired Then
                Me.BeginInvoke(New MethodInvoker(Sub() bWorker_RunWorkerCompleted(sender, e)))
            Else
                Me.UseWaitCursor = False

                If e.Error IsNot Nothing Then
                    Log.WriteLine(e.Error)
                Else
                    tlvUsers.AllowCheckBoxEdit = True
                    FillTree()
                End If
            End If
        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Keeps m_selectedUsers in step with the ticks. A user can appear under All and under each of
    ''' its own groups, so after the selection is updated, the same tick state is copied onto every
    ''' other node with the same UserSys.
    ''' </summary>
    Private Sub tlvUsers_NodeCheckStateChanged(sender As Object, e As NodeEventArgs) Handles tlvUsers.NodeCheckStateChanged
        Dim index As Integer
        Try
            Dim node As Node = e.Node

            If node Is Nothing Then
                Exit Sub
            End If

            Dim r As DataRow = TryCast(node.Tag, DataRow)

            If r IsNot Nothing Then
                ' ID of deleted item
                If r("UserSys") <= 0 Then
                    Exit Sub
                End If

                ' A negative index means the user is not yet selected. BinaryAdd keeps the list
                ' sorted by UserSys for later searches.
                index = m_selectedUsers.BinarySearch(Convert.ToInt32(r("UserSys")))

                If node.Checked Then
                    If index < 0 Then
                        m_selectedUsers.BinaryAdd(New MapItem(Of Integer, DataRow)(CInt(r("UserSys")), r))
                        RaiseEvent EventUserSelectionChanged(Me, New EventArgs(Of DataRow, Boolean)(r, True))
                    End If
                Else
                    If index >= 0 Then
                        m_selectedUsers.RemoveAt(index)
                        RaiseEvent EventUserSelectionChanged(Me, New EventArgs(Of DataRow, Boolean)(r, False))
                    End If
                End If

                tlvUsers.BeginUpdate()
                For Each treeNode As Node In tlvUsers.Nodes
                    For Each treeNode2 As Node In treeNode.Nodes
                        If DirectCast(treeNode2.Tag, DataRow)("UserSys") = r("UserSys") Then
                            ' Only nodes whose state differs are changed, so the node that raised
                            ' the event and nodes that already match are left alone.
                            If treeNode2.Checked <> node.Checked Then
                                treeNode2.ChangeCheckBoxToNext(TreeListViewAction.MouseClick, CType(If(node.Checked, CheckState.Checked, CheckState.Unchecked), CheckState))
                            End If
                        End If
                    Next
                Next
                tlvUsers.EndUpdate()
            End If
        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Ticks each user node if any selected user has the same ContactSys and unticks it otherwise.
    ''' An empty selection unticks every user node.
    ''' </summary>
    Public Sub RefreshSelectedUsers()
        For Each treeNode As Node In tlvUsers.Nodes
            For Each treeNode2 As Node In treeNode.Nodes
                Dim bFoundUser As Boolean = False
                For Each user As MapItem(Of Integer, DataRow) In m_selectedUsers
                    If user.Value("ContactSys") = TryCast(treeNode2.Tag, DataRow)("ContactSys") Then
                        treeNode2.ChangeCheckBoxToNext(TreeListViewAction.MouseClick, CheckState.Checked)
                        bFoundUser = True
                        Exit For
                    End If
                Next
                If bFoundUser = False Then
                    treeNode2.ChangeCheckBoxToNext(TreeListViewAction.MouseClick, CheckState.Unchecked)
                End If
            Next
        Next
    End Sub

    ''' <summary>
    ''' Works like the other overload but matches against a list of ContactSys values instead of the
    ''' selected rows. The selection list itself is not changed here.
    ''' </summary>
    Public Sub RefreshSelectedUsers(ByVal contactSysList As List(Of Integer))
        For Each treeNode As Node In tlvUsers.Nodes
            For Each treeNode2 As Node In treeNode.Nodes
                Dim bFoundUser As Boolean = False
                For Each contactSys As Integer In contactSysList
                    If contactSys = TryCast(treeNode2.Tag, DataRow)("ContactSys") Then
                        treeNode2.ChangeCheckBoxToNext(TreeListViewAction.MouseClick, CheckState.Checked)
                        bFoundUser = True
                        Exit For
                    End If
                Next
                If bFoundUser = False Then
                    treeNode2.ChangeCheckBoxToNext(TreeListViewAction.MouseClick, CheckState.Unchecked)
                End If
            Next
        Next
    End Sub

    ''' <summary>
    ''' Skipped in the designer. Init runs on the first load only, because Init sets IsInitialized
    ''' before doing anything else.
    ''' </summary>
    Private Sub MultipleUsersUC_Load(sender As Object, e As System.EventArgs) Handles MyBase.Load
        If Not Me.DesignMode Then
            Try
                If Not IsInitialized Then
                    Init()
                End If
            Catch ex As Exception
                Log.WriteLine(ex)
            End Try
        End If
    End Sub

End Class
