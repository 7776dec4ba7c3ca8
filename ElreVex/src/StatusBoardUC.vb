' Shows a data table as one or more read-only grids in a table layout panel, arranged by the
' grouping mode, and keeps them moving with timers. LoadGrid stops all timers and then binds a
' single grid, or splits the rows by the group field into one grid per distinct value. It reuses,
' creates or disposes grids so that m_groupgrids stays aligned with the panel columns. Grid
' columns come from ViewColumnDataSource, repeated RepeatColumnsBy times and named block_row_name;
' the Get lookups and the wait-time timer decode these names to reach hidden system columns at
' fixed offsets from the end of each block. Three timers page grids vertically, rotate through
' group grids one at a time, and refresh computed wait times.
Imports HelperLibrary.GroupGridView
Imports DAEIOBoard

Public Class StatusBoardUC

    Private m_columnHeadersVisible As Boolean = False
    Private m_verticalAutoScroll As Boolean = False
    ''' <summary>
    ''' Copied into the paging timer's Interval by LoadGrid, which reads Value whenever
    ''' VerticalAutoScroll is True, so it must hold a value in that case.
    ''' </summary>
    Private m_verticalAutoScrollInterval As Integer? = Nothing
    ''' <summary>
    ''' Number of times the view-column set is laid out side by side in each grid. The lookups
    ''' divide ColumnCount by it to get one block's width; a value of 0 or less leaves ColumnCount
    ''' undivided.
    ''' </summary>
    Private m_repeatColumnsBy As Integer = 1
    Private m_UserStatusDataSource As DataTable = Nothing
    Private m_ViewColumnDataSource As DataTable = Nothing
    Private m_fontSize As Integer = 10
    Private m_sortColumnName As String = String.Empty
    Private m_groupAutoScrollInterval As Integer? = Nothing
    ''' <summary>
    ''' Grids in panel-column order: grid i sits in column i of tableLayoutPanelMain and, in the
    ''' grouped modes, shows the rows of the i-th distinct group value in sort order.
    ''' </summary>
    Private m_groupgrids As New List(Of GroupGridView)
    ''' <summary>
    ''' Compared case-insensitively with generated column names such as 0_2_Name to find the hidden
    ''' group column. It is also used as a column name of the loaded table for sorting, distinct
    ''' values and row filters.
    ''' </summary>
    Private m_groupByField As String = String.Empty
    Private m_groupBy As GroupingBy = GroupingBy.Location
    Private m_groupType As GroupingType = GroupingType.Header
    ''' <summary>
    ''' Panel column shown in GroupRow mode. tmrGroupScroll_Tick advances it, and LoadGrid resets it
    ''' to 0 when it reloads existing grids.
    ''' </summary>
    Private m_groupIndex As Integer = 0
    ''' <summary>
    ''' Custom column definitions keyed by a view-column row's CustomColumnSys value. They are
    ''' attached to grid columns as Tag and searched for the WaitTime definition.
    ''' </summary>
    Private m_CustomColumns As Dictionary(Of Integer, BasicData.BDCustomColumns)
    Private m_DataTypeFormats As Dictionary(Of Integer, BasicData.BDDataTypeFormats)
    Private m_WaitTimeCounterEnabled As Boolean = False

    <System.ComponentModel.DefaultValue("")> _
    Public Property SortColumnName() As String
        Get
            Return m_sortColumnName
        End Get
        Set(value As String)
            m_sortColumnName = value
        End Set
    End Property

    <System.ComponentModel.DefaultValue("")> _
    Public Property GroupByField() As String
        Get
            Return m_groupByField
        End Get
        Set(value As String)
            m_groupByField = value
        End Set
    End Property

    <System.ComponentModel.DefaultValue(GetType(GroupingBy), "Location")> _
    Public Property GroupBy() As GroupingBy
        Get
            Return m_groupBy
        End Get
        Set(value As GroupingBy)
            m_groupBy = value
        End Set
    End Property

    <System.ComponentModel.DefaultValue(GetType(GroupingType), "Header")> _
    Public Property GroupType() As GroupingType
        Get
            Return m_groupType
        End Get
        Set(value As GroupingType)
            m_groupType = value
        End Set
    End Property

    ''' <summary>
    ''' Read only when a grid is built. A grid reused by a later load keeps the column blocks it was
    ''' created with.
    ''' </summary>
    <System.ComponentModel.DefaultValue(1)> _
    Public Property RepeatColumnsBy() As Integer
        Get
            Return m_repeatColumnsBy
        End Get
        Set(value As Integer)
            m_repeatColumnsBy = value
        End Set
    End Property


    ''' <summary>
    ''' Applied only in CreateGroupGrid as the point size of the grid font; grids that already exist
    ''' keep their font.
    ''' </summary>
    <System.ComponentModel.DefaultValue(10)> _
    Public Property FontSize() As Integer
        Get
            Return m_fontSize
        End Get
        Set(value As Integer)
            m_fontSize = value
        End Set
    End Property

    <System.ComponentModel.DefaultValue(False)> _
    Public Property ColumnHeadersVisible() As Boolean
        Get
            Return m_columnHeadersVisible
        End Get
        Set(ByVal value As Boolean)
            m_columnHeadersVisible = value
            ' Unlike the other settings, this one is pushed to every existing grid at once as well
            ' as to grids created later.
            For i As Integer = 0 To m_groupgrids.Count - 1
                CType(m_groupgrids(i), DataGridView).ColumnHeadersVisible = m_columnHeadersVisible
            Next
        End Set
    End Property

    <System.ComponentModel.DefaultValue(False)> _
    Public Property VerticalAutoScroll() As Boolean
        Get
            Return m_verticalAutoScroll
        End Get
        Set(ByVal value As Boolean)
            m_verticalAutoScroll = value
        End Set
    End Property

    ''' <summary>
    ''' Must hold a value before LoadGrid runs with VerticalAutoScroll True, because LoadGrid reads
    ''' its Value.
    ''' </summary>
    <System.ComponentModel.Browsable(False)> _
    Public Property VerticalAutoScrollInterval() As Integer?
        Get
            Return m_verticalAutoScrollInterval
        End Get
        Set(ByVal value As Integer?)
            m_verticalAutoScrollInterval = value
        End Set
    End Property

    ''' <summary>
    ''' Must hold a value before LoadGrid runs in GroupRow mode, because LoadGrid reads its Value to
    ''' start the rotation timer.
    ''' </summary>
    <System.ComponentModel.Browsable(False)> _
    Public Property GroupAutoScrollInterval() As Integer?
        Get
            Return m_groupAutoScrollInterval
        End Get
        Set(ByVal value As Integer?)
            m_groupAutoScrollInterval = value
        End Set
    End Property
    Public Property UserStatusDataSource() As DataTable
        Get
            Return m_UserStatusDataSource
        End Get
        Set(ByVal value As DataTable)
            m_UserStatusDataSource = value
        End Set
    End Property
    ''' <summary>
    ''' Each row defines one grid column per repeat block and supplies ColumnName,
    ''' CustomDisplayName, MappedColumnName and ColumnWidth, with CustomColumnSys optional. The rows
    ''' at fixed offsets from the end are the hidden system columns that the lookup functions reach.
    ''' </summary>
    Public Property ViewColumnDataSource() As DataTable
        Get
            Return m_ViewColumnDataSource
        End Get
        Set(ByVal value As DataTable)
            m_ViewColumnDataSource = value
        End Set
    End Property
    Public Property CustomColumns() As Dictionary(Of Integer, BasicData.BDCustomColumns)
        Get
            Return m_CustomColumns
        End Get
        Set(ByVal value As Dictionary(Of Integer, BasicData.BDCustomColumns))
            m_CustomColumns = value
        End Set
    End Property
    Public Property DataTypeFormats() As Dictionary(Of Integer, BasicData.BDDataTypeFormats)
        Get
            Return m_DataTypeFormats
        End Get
        Set(ByVal value As Dictionary(Of Integer, BasicData.BDDataTypeFormats))
            m_DataTypeFormats = value
        End Set
    End Property


    ''' <summary>
    ''' Checked only in LoadGrid, which starts the wait-time timer when it is True. That timer is
    ''' stopped at the start of every load.
    ''' </summary>
    <System.ComponentModel.DefaultValue(False)> _
    Public Property WaitTimeCounterEnabled() As Boolean
        Get
            Return m_WaitTimeCounterEnabled
        End Get
        Set(ByVal value As Boolean)
            m_WaitTimeCounterEnabled = value
        End Set
    End Property

    ''' <summary>
    ''' Raised from the control, the panel and every grid, so sender may be a GroupGridView. KeyUp
    ''' fires only for Escape or Alt+F4, KeyDown only for Alt+F4, and Click for every click.
    ''' </summary>
    Public Event StatusBoardKeyUp(sender As Object, e As KeyEventArgs)
    Public Event StatusBoardKeyDown(sender As Object, e As KeyEventArgs)
    Public Event StatusBoardClick(sender As Object, e As EventArgs)

    Public Sub New()
        InitializeComponent()
        m_groupType = GroupingType.Header
    End Sub

    ''' <summary>
    ''' Walks every grid in m_groupgrids and sums the widths of all its columns, hidden ones
    ''' included. When the grid is at least that wide, its horizontal scroll bar child is collapsed
    ''' to zero height. Example: an 800-pixel grid with columns of 300, 300 and 150 totals 750, so
    ''' the bar is collapsed. A grid that is too narrow keeps its bar. A grid still being built by
    ''' CreateGroupGrid is not yet in the list, so that pass only touches grids already loaded.
    ''' </summary>
    Private Sub ResizeGridRowsAndColumns()
        ''Resize columns and rows
        Dim noOfGrids As Integer = m_groupgrids.Count
        For i As Integer = 0 To noOfGrids - 1
            Dim gridview As GroupGridView = m_groupgrids(i)

            Dim gridviewWidth As Integer = gridview.Width

            Dim noOfcolumns As Integer = gridview.ColumnCount
            Dim totalColumnWidth As Integer = 0

            totalColumnWidth = 0
            For j As Integer = 0 To noOfcolumns - 1
                totalColumnWidth += gridview.Columns(j).Width
            Next


            If gridviewWidth >= totalColumnWidth Then
                For k As Integer = 0 To gridview.Controls.Count - 1
                    If gridview.Controls(k).GetType Is GetType(HScrollBar) Then
                        gridview.Controls(k).Height = 0
                    End If
                Next
            End If

        Next

    End Sub

    ''' <summary>
    ''' Datagrid selected cell hidden Status value retrieve method
    ''' It returns value of Status for selected cell.
    ''' </summary>
    ''' <param name="selectedCell">Datagrid selected cell</param>
    ''' <returns>Status text</returns>
    Public Function GetStatusName(selectedCell As DataGridViewCell) As String
        ' The name is rebuilt from two parts: the first segment of the clicked column's name is
        ' its repeat block, and the block width is ColumnCount divided by RepeatColumnsBy.
        ' Example: 60 columns in 2 blocks give a width of 30. A cell in column 1_4_Status on an
        ' ungrouped grid then maps to 1_23_Status_SystemCol (30 - 7), the system column in the
        ' same block and row.
        Dim StatusName As String = ""
        Dim dataGridView As GroupGridView = selectedCell.DataGridView
        Dim selectedCellColumnIndex As Integer = selectedCell.ColumnIndex
        Dim selectedCellRowIndex As Integer = selectedCell.RowIndex

        Dim mappedColumnName As String = String.Empty
        Dim noOfColumns As Integer = dataGridView.ColumnCount
        ' The / is floating-point division converted back to Integer, so a ColumnCount that is not
        ' a multiple of the repeat count is rounded rather than truncated.
        If m_repeatColumnsBy > 0 Then
            noOfColumns = noOfColumns / m_repeatColumnsBy
        End If

        ' A grid with a group column reads one position earlier than an ungrouped one. The same
        ' one-step shift holds in every lookup below and in the wait-time timer.
        If dataGridView.GroupIndex IsNot Nothing Then
            ''Status column index is added always at the end of columns collection.
            mappedColumnName = String.Concat(dataGridView.Columns(selectedCellColumnIndex).Name.Split("_"c)(0), "_", CStr(noOfColumns - 8), "_Status_SystemCol")
        Else
            ''Status column index is added always at the end of columns collection.
            mappedColumnName = String.Concat(dataGridView.Columns(selectedCellColumnIndex).Name.Split("_"c)(0), "_", CStr(noOfColumns - 7), "_Status_SystemCol")
        End If

        If Not String.IsNullOrEmpty(mappedColumnName) Then
            ' The computed column must exist in the grid, or the Cells lookup throws. A DBNull
            ' cell yields an empty string.
            StatusName = dataGridView.Rows(selectedCellRowIndex).Cells(mappedColumnName).Value.ToString()
        End If

        Return StatusName
    End Function

    ''' <summary>
    ''' Datagrid selected cell hidden FullName value retrieve method
    ''' It returns value of FullName for selected cell.
    ''' </summary>
    ''' <param name="selectedCell">Datagrid selected cell</param>
    ''' <returns>FullName text</returns>
    Public Function GetFullName(selectedCell As DataGridViewCell) As String
        Dim FullName As String = ""
        Dim dataGridView As GroupGridView = selectedCell.DataGridView
        Dim selectedCellColumnIndex As Integer = selectedCell.ColumnIndex
        Dim selectedCellRowIndex As Integer = selectedCell.RowIndex

        Dim mappedColumnName As String = String.Empty
        Dim noOfColumns As Integer = dataGridView.ColumnCount
        If m_repeatColumnsBy > 0 Then
            noOfColumns = noOfColumns / m_repeatColumnsBy
        End If

        ' Same decoding as GetStatusName, one position further from the block end: offset 8
        ' ungrouped, 9 grouped.
        If dataGridView.GroupIndex IsNot Nothing Then
            ''FullName column index is added always at the end of columns collection.
            mappedColumnName = String.Concat(dataGridView.Columns(selectedCellColumnIndex).Name.Split("_"c)(0), "_", CStr(noOfColumns - 9), "_FullName_SystemCol")
        Else
            ''FullName column index is added always at the end of columns collection.
            mappedColumnName = String.Concat(dataGridView.Columns(selectedCellColumnIndex).Name.Split("_"c)(0), "_", CStr(noOfColumns - 8), "_FullName_SystemCol")
        End If

        If Not String.IsNullOrEmpty(mappedColumnName) Then
            FullName = dataGridView.Rows(selectedCellRowIndex).Cells(mappedColumnName).Value.ToString()
        End If

        Return FullName
    End Function

    ''' <summary>
    ''' Datagrid selected cell hidden UserSys value retrieve method    
    ''' It returns value of UserSys for selected cell.
    ''' </summary>
    ''' <param name="selectedCell">Datagrid selected cell</param>
    ''' <returns>UserSys integer</returns>
    Public Function GetUserSys(selectedCell As DataGridViewCell) As Integer?
        Dim dataGridView As GroupGridView = selectedCell.DataGridView
        Dim selectedCellColumnIndex As Integer = selectedCell.ColumnIndex
        Dim selectedCellRowIndex As Integer = selectedCell.RowIndex

        Dim mappedColumnName As String = String.Empty
        Dim noOfColumns As Integer = dataGridView.ColumnCount
        If m_repeatColumnsBy > 0 Then
            noOfColumns = noOfColumns / m_repeatColumnsBy
        End If

        ' Offsets are 4 ungrouped and 5 grouped. Example: with block width 30 on an ungrouped
        ' grid, block 0 reads 0_26_UserSys_SystemCol.
        If dataGridView.GroupIndex IsNot Nothing Then
            ''UserSys column index is added always at the end of columns collection.
            mappedColumnName = String.Concat(dataGridView.Columns(selectedCellColumnIndex).Name.Split("_"c)(0), "_", CStr(noOfColumns - 5), "_UserSys_SystemCol")
        Else
            ''UserSys column index is added always at the end of columns collection.
            mappedColumnName = String.Concat(dataGridView.Columns(selectedCellColumnIndex).Name.Split("_"c)(0), "_", CStr(noOfColumns - 4), "_UserSys_SystemCol")
        End If

        If Not String.IsNullOrEmpty(mappedColumnName) Then
            Dim iUserSys As Integer = 0
            ' TryParse leaves 0 when the text is not a whole number, so callers get 0 rather than
            ' Nothing despite the nullable return type.
            Integer.TryParse(dataGridView.Rows(selectedCellRowIndex).Cells(mappedColumnName).Value, iUserSys)
            Return iUserSys
        Else
            Return 0
        End If

    End Function

    ''' <summary>
    ''' Datagrid selected cell hidden UserID value retrieve method.
    ''' It returns value of UserID for selected cell.
    ''' </summary>
    ''' <param name="selectedCell">Datagrid selected cell</param>
    ''' <returns>UserID string</returns>
    Public Function GetUserID(selectedCell As DataGridViewCell) As String
        Dim dataGridView As GroupGridView = selectedCell.DataGridView
        Dim selectedCellColumnIndex As Integer = selectedCell.ColumnIndex
        Dim selectedCellRowIndex As Integer = selectedCell.RowIndex

        Dim mappedColumnName As String = String.Empty
        Dim noOfColumns As Integer = dataGridView.ColumnCount
        If m_repeatColumnsBy > 0 Then
            noOfColumns = noOfColumns / m_repeatColumnsBy
        End If


        ' Offsets are 3 ungrouped and 4 grouped, between UserSys and UserTypeSys in the block
        ' layout.
        If dataGridView.GroupIndex IsNot Nothing Then
            ''UserID column index is added always at the end of columns collection.
            mappedColumnName = String.Concat(dataGridView.Columns(selectedCellColumnIndex).Name.Split("_"c)(0), "_", CStr(noOfColumns - 4), "_UserID_SystemCol")
        Else
            ''UserID column index is added always at the end of columns collection.
            mappedColumnName = String.Concat(dataGridView.Columns(selectedCellColumnIndex).Name.Split("_"c)(0), "_", CStr(noOfColumns - 3), "_UserID_SystemCol")
        End If


        If Not String.IsNullOrEmpty(mappedColumnName) Then
            ' A DBNull cell gives an empty string through ToString.
            Return dataGridView.Rows(selectedCellRowIndex).Cells(mappedColumnName).Value.ToString()
        Else
            Return ""
        End If
    End Function

    ''' <summary>
    ''' Datagrid selected cell hidden UserTypeSys value retrieve method
    ''' It returns value of UserTypeSys for selected cell.
    ''' </summary>
    ''' <param name="selectedCell">Datagrid selected cell</param>
    ''' <returns>UserTypeSys integer value</returns>
    Public Function GetUserTypeSys(selectedCell As DataGridViewCell) As Integer?
        Dim dataGridView As GroupGridView = selectedCell.DataGridView
        Dim selectedCellColumnIndex As Integer = selectedCell.ColumnIndex
        Dim selectedCellRowIndex As Integer = selectedCell.RowIndex

        Dim mappedColumnName As String = String.Empty
        Dim noOfColumns As Integer = dataGridView.ColumnCount
        If m_repeatColumnsBy > 0 Then
            noOfColumns = noOfColumns / m_repeatColumnsBy
        End If

        ' Offsets are 2 ungrouped and 3 grouped. The value is parsed the same way as in
        ' GetUserSys, with 0 for text that is not a number.
        If dataGridView.GroupIndex IsNot Nothing Then
            ''UserTypeSys column index is added always at the end of columns collection.
            mappedColumnName = String.Concat(dataGridView.Columns(selectedCellColumnIndex).Name.Split("_"c)(0), "_", CStr(noOfColumns - 3), "_UserTypeSys_SystemCol")
        Else
            ''UserTypeSys column index is added always at the end of columns collection.
            mappedColumnName = String.Concat(dataGridView.Columns(selectedCellColumnIndex).Name.Split("_"c)(0), "_", CStr(noOfColumns - 2), "_UserTypeSys_SystemCol")
        End If

        If Not String.IsNullOrEmpty(mappedColumnName) Then
            Dim iUserSys As Integer = 0
            Integer.TryParse(dataGridView.Rows(selectedCellRowIndex).Cells(mappedColumnName).Value, iUserSys)
            Return iUserSys
        Else
            Return 0
        End If

    End Function

    ''' <summary>
    ''' Datagrid selected cell hidden ContactSys value retrieve method
    ''' It returns value of ContactSys for selected cell.
    ''' </summary>
    ''' <param name="selectedCell">Datagrid selected cell</param>
    ''' <returns>ContactSys integer</returns>
    Public Function GetContactSys(selectedCell As DataGridViewCell) As Integer?
        Dim dataGridView As GroupGridView = selectedCell.DataGridView
        Dim selectedCellColumnIndex As Integer = selectedCell.ColumnIndex
        Dim selectedCellRowIndex As Integer = selectedCell.RowIndex

        Dim mappedColumnName As String = String.Empty
        Dim noOfColumns As Integer = dataGridView.ColumnCount
        If m_repeatColumnsBy > 0 Then
            noOfColumns = noOfColumns / m_repeatColumnsBy
        End If

        ' ContactSys is the last column of an ungrouped block (offset 1) and the second-last of a
        ' grouped one (offset 2).
        If dataGridView.GroupIndex IsNot Nothing Then
            ''ContactSys column index is added always at the end of columns collection.
            mappedColumnName = String.Concat(dataGridView.Columns(selectedCellColumnIndex).Name.Split("_"c)(0), "_", CStr(noOfColumns - 2), "_ContactSys_SystemCol")
        Else
            ''ContactSys column index is added always at the end of columns collection.
            mappedColumnName = String.Concat(dataGridView.Columns(selectedCellColumnIndex).Name.Split("_"c)(0), "_", CStr(noOfColumns - 1), "_ContactSys_SystemCol")
        End If

        If Not String.IsNullOrEmpty(mappedColumnName) Then
            Dim iContactSys As Integer = 0
            Integer.TryParse(dataGridView.Rows(selectedCellRowIndex).Cells(mappedColumnName).Value, iContactSys)
            Return iContactSys
        Else
            Return 0
        End If
    End Function

    Public Sub LoadGrid(dt As DataTable)
        Try
            ' All three timers are stopped first, so no tick runs against grids that are being
            ' rebound, created or disposed. Each timer is started again below only if its mode or
            ' setting asks for it.
            tmrAutoScroll.Stop()
            tmrGroupScroll.Stop()
            tmrWaitTimeCounter.Stop()

            Select Case m_groupType
                ' Header mode keeps one grid holding all rows. Later loads rebind that grid
                ' instead of rebuilding its columns.
                Case GroupingType.Header
                    Dim groupview As GroupGridView = Nothing

                    If m_groupgrids.Count > 0 Then
                        groupview = m_groupgrids(0)
                        FillGroupGrid(groupview, dt)
                    Else
                        groupview = CreateGroupGrid(dt)
                        ' The first grid goes into panel cell (0, 0) and is then recorded as grid
                        ' 0.
                        tableLayoutPanelMain.Controls.Add(groupview, 0, 0)

                        m_groupgrids.Add(groupview)
                    End If

                ' One grid per distinct group value, all visible side by side in equal-width
                ' columns.
                Case GroupingType.GroupColumnRepeat
                    LoadControlsAsPerGroupType(dt)
                ' One grid per distinct value, with only one panel column wide at a time;
                ' tmrGroupScroll rotates through them.
                Case GroupingType.GroupRow

                    ' Counted before the reload, so the reset below runs only when grids already
                    ' existed. On a first load, the layout set by LoadControlsAsPerGroupType
                    ' stands.
                    Dim currentGridCount As Integer = m_groupgrids.Count
                    LoadControlsAsPerGroupType(dt)
                    If currentGridCount > 0 Then
                        ''Hide other grids
                        If m_groupIndex < tableLayoutPanelMain.ColumnStyles.Count Then
                            tableLayoutPanelMain.ColumnStyles(m_groupIndex).SizeType = SizeType.Absolute
                            tableLayoutPanelMain.ColumnStyles(m_groupIndex).Width = 0
                        End If
                        tableLayoutPanelMain.ColumnStyles(0).SizeType = SizeType.Percent
                        tableLayoutPanelMain.ColumnStyles(0).Width = 100
                        m_groupIndex = 0

                    End If
                    ' Without a value in GroupAutoScrollInterval, reading Value throws, the Catch
                    ' logs it, and the later timers are not started.
                    tmrGroupScroll.Interval = m_groupAutoScrollInterval.Value
                    tmrGroupScroll.Start()
            End Select

            ' Focus goes to the first grid, whose key handlers forward Escape and Alt+F4. Vertical
            ' paging covers every grid from one timer.
            If m_groupgrids.Count > 0 Then
                m_groupgrids(0).Focus()
                If m_verticalAutoScroll Then
                    tmrAutoScroll.Interval = m_verticalAutoScrollInterval.Value
                    tmrAutoScroll.Start()
                End If
            End If

            If m_WaitTimeCounterEnabled Then
                tmrWaitTimeCounter.Start()
            End If
        Catch ex As Exception
            Main.Log.WriteLine(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Builds a new grid with columns and data but does not place it. The caller adds it to the
    ''' panel and to m_groupgrids.
    ''' </summary>
    Private Function CreateGroupGrid(dt As DataTable) As GroupGridView
        'Create new DataGridView instance 
        Dim dataGridView As New GroupGridView()
        Dim mappedColumnName As String = String.Empty
        ' Me.Parent must be set. This read sits outside the Try, so a missing parent surfaces in
        ' the caller's handler. The grid uses its transparent mode when the parent has a
        ' background image.
        dataGridView.EnableTransparentGrid = (Me.Parent.BackgroundImage IsNot Nothing)
        Try
            dataGridView.SuspendLayout()
            'DataGridView Definition

            dataGridView.ReadOnly = True
            dataGridView.RowHeadersVisible = False
            dataGridView.AutoGenerateColumns = False
            dataGridView.Dock = DockStyle.Fill
            dataGridView.Margin = New Padding(0)
            dataGridView.AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.AllCells
            dataGridView.ColumnHeadersHeightSizeMode = DataGridViewColumnHeadersHeightSizeMode.AutoSize

            dataGridView.AllowUserToResizeColumns = False
            dataGridView.AllowUserToAddRows = False
            dataGridView.BackgroundColor = Color.White
            dataGridView.CellBorderStyle = DataGridViewCellBorderStyle.None

            ' Each grid forwards keys and clicks through the same handlers as the control itself,
            ' and clears its own selection on every change.
            AddHandler dataGridView.KeyUp, AddressOf StatusBoardUC_KeyUp
            AddHandler dataGridView.KeyDown, AddressOf StatusBoardUC_KeyDown
            AddHandler dataGridView.Click, AddressOf StatusBoardUC_Click
            AddHandler dataGridView.SelectionChanged, AddressOf gridview_SelectionChanged

            ' A new Font is built only when the size, face or style differs. The size comes from
            ' FontSize and the face from this control's Font.
            If dataGridView.Font.Size <> Single.Parse(m_fontSize) OrElse Me.Font.Name <> dataGridView.Font.Name OrElse dataGridView.Font.Style <> FontStyle.Regular Then
                dataGridView.Font = New Font(Me.Font.Name, Integer.Parse(m_fontSize), FontStyle.Regular)
            End If


            dataGridView.ForeColor = Me.ForeColor

            Dim dts As New DataGridTableStyle()

            ' Columns are added block by block: for each repeat index i, one column per
            ' view-column row r, named i_r_mappedName. Example: RepeatColumnsBy 2 and 30 view rows
            ' give 60 columns, 0_0_... through 1_29_..., and the lookups divide by 2 to get back
            ' 30.
            For i As Integer = 0 To RepeatColumnsBy - 1

                For r As Integer = 0 To m_ViewColumnDataSource.Rows.Count - 1

                    Dim columnName As String = Convert.ToString(m_ViewColumnDataSource.Rows(r)("ColumnName"))
                    Dim customDisplayName As String = Convert.ToString(m_ViewColumnDataSource.Rows(r)("CustomDisplayName"))
                    mappedColumnName = Convert.ToString(m_ViewColumnDataSource.Rows(r)("MappedColumnName"))
                    ' A blank MappedColumnName falls back to ColumnName. GetColumnMappingName then
                    ' translates the result to a data-table column name.
                    If String.IsNullOrEmpty(mappedColumnName) Then
                        mappedColumnName = Convert.ToString(m_ViewColumnDataSource.Rows(r)("ColumnName"))
                    End If

                    Dim actualColumnName As String = String.Format("{0}_{1}_{2}", i.ToString(), r.ToString(), GetColumnMappingName(mappedColumnName))

                    ' A blank or whitespace-only custom name falls back to ColumnName as the
                    ' header text.
                    Dim displayName As String = CType(IIf(String.IsNullOrEmpty(customDisplayName) OrElse customDisplayName.Trim().Length = 0, columnName, customDisplayName), String)

                    Dim columnNumber As Integer = dataGridView.Columns.Add(actualColumnName, displayName)
                    Dim gridViewColumn As DataGridViewColumn = dataGridView.Columns(columnNumber)

                    ' Tag carries the custom column definition only when the table has a
                    ' CustomColumnSys column, the row's value is not DBNull and the id is a key of
                    ' CustomColumns. CustomColumns must therefore be set whenever that column is
                    ' present.
                    If m_ViewColumnDataSource.Columns.Contains("CustomColumnSys") AndAlso Not IsDBNull(m_ViewColumnDataSource.Rows(r)("CustomColumnSys")) AndAlso CustomColumns.ContainsKey(CType(m_ViewColumnDataSource.Rows(r)("CustomColumnSys"), Integer)) Then
                        gridViewColumn.Tag = CustomColumns(CType(m_ViewColumnDataSource.Rows(r)("CustomColumnSys"), Integer))
                    End If

                    ' ColumnWidth must convert to an integer, and 0 hides the column.
                    Dim columnWidth As Integer = Convert.ToInt32(m_ViewColumnDataSource.Rows(r)("ColumnWidth").ToString())
                    ' A column can't be narrower than its MinimumWidth, so a hidden one keeps its width.
                    If columnWidth = 0 Then
                        gridViewColumn.Visible = False
                    Else
                        gridViewColumn.Width = columnWidth
                    End If
                    ''Configure Group Column
                    If Not String.IsNullOrEmpty(m_groupByField) AndAlso m_groupByField.Equals(actualColumnName, StringComparison.InvariantCultureIgnoreCase) Then
                        gridViewColumn.Visible = False
                        dataGridView.GroupIndex = columnNumber

                    End If
                    ''End

                    customDisplayName = Nothing
                    columnName = Nothing
                Next

            Next


            dataGridView.ColumnHeadersVisible = m_columnHeadersVisible

            dataGridView.BindData(dt, m_groupByField)
            ' ResizeGridRowsAndColumns runs both before and after ResumeLayout. At both points it
            ' affects only grids already in m_groupgrids, because this grid is added by the caller
            ' after it returns.
            ResizeGridRowsAndColumns()
            dataGridView.ResumeLayout()

            ResizeGridRowsAndColumns()
        Catch ex As Exception
            ' On failure a message box is shown, and the partly built grid is still returned and
            ' placed by the caller.
            AdvMessageBox.Show(New Exception("Errors occurred, see Details", ex))
        End Try
        Return dataGridView
    End Function

    ''' <summary>
    ''' Rebinds an existing grid and rechecks scroll bars without touching its columns, so column
    ''' settings changed since the grid was built do not apply.
    ''' </summary>
    Private Sub FillGroupGrid(groupView As GroupGridView, dt As DataTable)
        Try
            groupView.BindData(dt, m_groupByField)
            ResizeGridRowsAndColumns()
            groupView.ResumeLayout()

            ResizeGridRowsAndColumns()
        Catch ex As Exception
            Main.Log.WriteLine(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Splits dt by the distinct values of the group field. It brings the grid list, the panel's
    ''' column count and its column styles in line with that count, then fills each grid with its
    ''' subset.
    ''' </summary>
    Private Sub LoadControlsAsPerGroupType(dt As DataTable)

        Dim currentGridCount As Integer = m_groupgrids.Count

        ''Get distinct values and setup the controls
        Dim view As DataView = dt.DefaultView
        ' Sorting first makes the distinct values come out in sort order, which fixes the grid and
        ' panel column each value gets.
        view.Sort = m_groupByField
        Dim distinctValues As DataTable = view.ToTable(True, m_groupByField)

        ' With at most one distinct value and at most one grid, the panel layout is left as it is
        ' and a single grid is filled. With no rows, the first grid is bound to the empty table.
        If distinctValues.Rows.Count > 1 OrElse currentGridCount > 1 Then
            ' On the first grouped load, the designer's row and column styles are replaced by one
            ' 100% row. Later loads keep the existing styles and only add or remove columns.
            If currentGridCount = 0 Then
                tableLayoutPanelMain.RowStyles.Clear()
                tableLayoutPanelMain.ColumnStyles.Clear()
                tableLayoutPanelMain.RowCount = 2
                tableLayoutPanelMain.RowStyles.Add(New RowStyle(SizeType.Percent, 100))
            End If

            ' At least one column is kept even with no distinct values, matching the one grid kept
            ' below.
            tableLayoutPanelMain.ColumnCount = Math.Max(distinctValues.Rows.Count, 1)
            If distinctValues.Rows.Count > currentGridCount Then
                ' Only styles for the new grids are added; existing styles keep their sizes.
                ' Example: a first load with 4 values gives four 25% columns.
                If m_groupType = GroupingType.GroupColumnRepeat Then
                    For i As Integer = 0 To (distinctValues.Rows.Count - currentGridCount - 1)
                        tableLayoutPanelMain.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(SizeType.Percent, CSng(100 / (tableLayoutPanelMain.ColumnCount))))
                    Next
                Else
                    ' In GroupRow mode, a new column is 100% wide only if its index equals
                    ' m_groupIndex. Every other new column is collapsed to zero width.
                    For i As Integer = 0 To (distinctValues.Rows.Count - currentGridCount - 1)
                        ''Hide other grids
                        If m_groupIndex = currentGridCount + i Then
                            tableLayoutPanelMain.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(SizeType.Percent, 100))
                        Else
                            tableLayoutPanelMain.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(SizeType.Absolute, 0))
                        End If

                    Next
                End If

                ' With more values than grids there is nothing to remove, so the removal loop is
                ' skipped.
                GoTo FillGrids
            End If

            ''Remove extra controls
            While Math.Max(distinctValues.Rows.Count, 1) < currentGridCount
                ' Removes grids and their column styles from the end until the count matches the
                ' number of values, or one grid when there are none. Example: 3 grids and 1 value
                ' remove the third grid, then the second. Disposing a grid also takes it out of
                ' the panel.
                tableLayoutPanelMain.ColumnStyles.RemoveAt(currentGridCount - 1)
                Dim groupview As GroupGridView = m_groupgrids(currentGridCount - 1)

                m_groupgrids.Remove(groupview)
                groupview.Dispose()
                currentGridCount = currentGridCount - 1
            End While

        End If

FillGrids:
        ''Fill Grids
        For i = 0 To distinctValues.Rows.Count() - 1
            ''Filter the set based on groupby value
            Dim groupedValue As String = distinctValues.Rows(i)(0).ToString()
            ' Single quotes in the value are doubled for the filter expression, so a'b becomes
            ' 'a''b'. The brackets let the field name contain spaces.
            Dim drColl As DataRow() = dt.Select("[" + m_groupByField + "]='" + groupedValue.Replace("'", "''") + "'")

            ' Clone copies the schema only. ImportRow then copies each matching row, so the subset
            ' table carries the same columns as dt.
            Dim newDt As DataTable = dt.Clone()
            For Each dr As DataRow In drColl
                newDt.ImportRow(dr)
            Next

            Dim groupView As GroupGridView = Nothing
            ' Grid i is reused for value i when it exists. Otherwise a new grid goes into panel
            ' column i, row 0, and is appended so list index and column stay equal.
            If m_groupgrids.Count > i Then
                groupView = m_groupgrids(i)
                FillGroupGrid(groupView, newDt)
            Else
                groupView = CreateGroupGrid(newDt)
                tableLayoutPanelMain.Controls.Add(groupView, i, 0)

                m_groupgrids.Add(groupView)
            End If

        Next
        ' Distinct values are empty only when dt has no rows. The loop then binds nothing, so the
        ' kept first grid is bound to the empty table, clearing what it showed.
        If distinctValues.Rows.Count = 0 AndAlso m_groupgrids.Count > 0 Then
            FillGroupGrid(m_groupgrids(0), dt)
        End If
    End Sub

    ''' <summary>
    ''' Translates a view-column name into the name used in the data table; unknown names pass
    ''' through unchanged. Combined names get a separator that depends on use. Example:
    ''' LastNameFirstName gives "LastName, FirstName" normally and "LastName,FirstName" when
    ''' isForSort is True, the comma form being a DataView sort list.
    ''' </summary>
    Friend Function GetColumnMappingName(MappedColumnName As String, Optional isForSort As Boolean = False) As String
        Select Case MappedColumnName
            Case "StatusName"
                Return "Status"
            Case "ReturningDate"
                Return "DateReturning"
            Case "ReturningTime"
                Return "TimeReturning"
            Case "FirstNameLastName"
                If isForSort Then Return "FirstName,LastName"
                Return "FirstName LastName"
            Case "LastNameFirstName"
                If isForSort Then Return "LastName,FirstName"
                Return "LastName, FirstName"
            Case "ReturningDateTime"
                Return "DateReturning TimeReturning"
            Case "UpdatedBy"
                Return "UpdatedbyName"
            Case "LocationName"
                Return "OrganizationLocationName"
            Case "StatusCustomerName"
                Return "AccountName"
            Case Else
                Return MappedColumnName
        End Select
    End Function

    Private Sub StatusBoardUC_KeyUp(sender As Object, e As KeyEventArgs) Handles MyBase.KeyUp, tableLayoutPanelMain.KeyUp
        Try
            If e.KeyCode = Keys.Escape _
                OrElse (e.Alt AndAlso e.KeyCode = Keys.F4) Then
                RaiseEvent StatusBoardKeyUp(sender, e)
            End If
        Catch ex As Exception
            Main.Log.WriteLine(ex)
        End Try
    End Sub

    Private Sub StatusBoardUC_KeyDown(sender As Object, e As KeyEventArgs) Handles MyBase.KeyDown, tableLayoutPanelMain.KeyDown
        Try
            If e.Alt AndAlso e.KeyCode = Keys.F4 Then
                RaiseEvent StatusBoardKeyDown(sender, e)
            End If
        Catch ex As Exception
            Main.Log.WriteLine(ex)
        End Try
    End Sub

    Private Sub StatusBoardUC_Click(sender As Object, e As EventArgs) Handles MyBase.Click, tableLayoutPanelMain.Click
        Try
            RaiseEvent StatusBoardClick(sender, e)
        Catch ex As Exception
            Main.Log.WriteLine(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Actual DataGrid event used when the selection changes.
    ''' Current method clears the selection so no cell stays highlighted.
    ''' </summary>
    ''' <param name="sender">Event object</param>
    ''' <param name="e">Event arguments</param>
    Private Sub gridview_SelectionChanged(sender As Object, e As EventArgs)
        Try
            TryCast(sender, DataGridView).ClearSelection()
        Catch ex As Exception
            Main.Log.WriteLine(ex)
        End Try
    End Sub

    Private Sub tmrAutoScroll_Tick(sender As Object, e As EventArgs) Handles tmrAutoScroll.Tick
        Try
            ' The timer is stopped while the grids are paged and restarted at the end, so the
            ' interval counts from the end of this work. An exception skips the restart, and
            ' paging stays off until the next load.
            tmrAutoScroll.Stop()
            For Each gridview As GroupGridView In m_groupgrids

                ' Grids with one row or none are left where they are.
                If gridview.DataSource IsNot Nothing AndAlso gridview.DataSource.Rows.Count > 1 Then
                    Dim offset As Integer = 0


                    ' The height of row 0 is taken from its display rectangle when the row is
                    ' visible, or from its row height otherwise. It serves as the line height for
                    ' the hit test below.
                    Dim firstRowHeight = 0
                    If gridview.GetCellDisplayRectangle(0, 0, False) <> Rectangle.Empty Then
                        firstRowHeight = gridview.GetCellDisplayRectangle(0, 0, False).Height
                    Else
                        firstRowHeight = gridview.Rows(0).Height
                    End If

                    If gridview.ColumnHeadersVisible Then
                        offset += firstRowHeight
                    End If

                    offset += firstRowHeight / 2

                    Dim firstIndex As Integer = gridview.FirstDisplayedScrollingRowIndex
                    ' Hit-testing a point just inside the bottom of the client area, past the row
                    ' header, finds the last row currently visible. A result of -1 means no row is
                    ' there.
                    Dim lastIndex As Integer = gridview.HitTest(gridview.RowHeadersWidth + 10, gridview.ClientSize.Height - firstRowHeight + 3).RowIndex
                    ' A grouped grid is treated as starting at row 1. A missed hit test then
                    ' counts as scrolled and wraps back to the top.
                    If firstIndex < 1 Then
                        If gridview.GroupIndex IsNot Nothing Then
                            firstIndex = 1
                        End If
                    End If

                    ' Wraps when the last visible row is the final row, or when the grid is
                    ' scrolled and no row lies at the bottom. Example with 50 rows, ungrouped:
                    ' rows 0–9 visible give lastIndex 9 and a scroll to row 10. Rows 40–49 visible
                    ' give 49, and since 50 > 49 the grid returns to row 0.
                    If lastIndex + 1 > gridview.Rows.Count - 1 OrElse (firstIndex > 0 AndAlso lastIndex = -1) Then
                        ''If grouped then first row will always display the group             
                        If gridview.GroupIndex IsNot Nothing Then
                            gridview.ScrollToRow(1)
                        Else
                            gridview.ScrollToRow(0)
                        End If

                    ElseIf lastIndex > 0 Then
                        If gridview.GroupIndex IsNot Nothing Then
                            gridview.ScrollToRow(lastIndex)
                        Else
                            gridview.ScrollToRow(lastIndex + 1)
                        End If
                    End If

                End If

            Next
            tmrAutoScroll.Start()
        Catch ex As Exception
            Main.Log.WriteLine(ex)
        End Try
    End Sub

    Private Sub tmrGroupScroll_Tick(sender As Object, e As EventArgs) Handles tmrGroupScroll.Tick
        Try
            tmrGroupScroll.Stop()
            ' Advances to the next panel column, wrapping at ColumnCount. Example with 3 columns:
            ' 0, 1, 2, 0.
            m_groupIndex = m_groupIndex + 1
            If m_groupIndex >= tableLayoutPanelMain.ColumnCount Then
                m_groupIndex = 0
            End If
            ' Grid i is indexed by panel column i. The shown grid gets 100% width and starts at
            ' its first data row (1 when grouped), and the others collapse to zero width.
            For i As Integer = 0 To tableLayoutPanelMain.ColumnCount - 1
                If m_groupIndex = i Then
                    tableLayoutPanelMain.ColumnStyles(i).SizeType = SizeType.Percent
                    tableLayoutPanelMain.ColumnStyles(i).Width = 100
                    If m_groupgrids(i).GroupIndex IsNot Nothing Then
                        m_groupgrids(i).FirstDisplayedScrollingRowIndex = 1
                    Else
                        m_groupgrids(i).FirstDisplayedScrollingRowIndex = 0
                    End If

                    ' Restarting the paging timer gives the newly shown grid a full interval
                    ' before its first page turn.
                    If tmrAutoScroll.Enabled = True Then
                        tmrAutoScroll.Stop()
                        tmrAutoScroll.Start()
                    End If
                Else

                    tableLayoutPanelMain.ColumnStyles(i).SizeType = SizeType.Absolute
                    tableLayoutPanelMain.ColumnStyles(i).Width = 0
                End If
            Next
            tmrGroupScroll.Start()

        Catch ex As Exception
            Main.Log.WriteLine(ex)
        End Try
    End Sub

    Private Sub tmrWaitTimeCounter_Tick(sender As Object, e As EventArgs) Handles tmrWaitTimeCounter.Tick
        Try
            ' Recomputes every WaitTime cell on each tick from the hidden start and end columns of
            ' the same block. The timer is not stopped here, so this repeats until the next load
            ' stops it.
            Dim waitTimeStartColumn As String = String.Empty
            Dim waitTimeEndColumn As String = String.Empty
            Dim noOfColumns As Integer = 0
            ' The WaitTime definition and its format are looked up at most once per tick, at the
            ' first row that has a start value, and are reused for all grids.
            Dim waitTimeCustomColumn As DAEIOBoard.BasicData.BDCustomColumns = Nothing
            Dim waitTimeDataType As BasicData.BDDataTypeFormats = Nothing

            For Each gridview As GroupGridView In m_groupgrids

                If gridview.DataSource IsNot Nothing AndAlso gridview.DataSource.Rows.Count > 0 Then

                    noOfColumns = gridview.ColumnCount
                    ' Block width is derived as in the lookup functions.
                    If m_repeatColumnsBy > 0 Then
                        noOfColumns = noOfColumns / m_repeatColumnsBy
                    End If
                    For iRow As Integer = 0 To gridview.Rows.Count - 1

                        For iColumn As Integer = 0 To gridview.Columns.Count - 1
                            Dim columnName As String = gridview.Columns(iColumn).Name
                            ' A column counts as a wait-time column when the text after its last
                            ' underscore is WaitTime, as in 0_12_WaitTime.
                            If columnName.Substring(columnName.LastIndexOf("_") + 1) = "WaitTime" Then
                                If gridview.GroupIndex IsNot Nothing Then
                                    ' Start and end sit at offsets 7 and 6 from the block end on a
                                    ' grouped grid, and at 6 and 5 otherwise. Example: block width
                                    ' 30, ungrouped, block 1 reads
                                    ' 1_24_WaitTimeStartDate_SystemCol and
                                    ' 1_25_WaitTimeEndDate_SystemCol.
                                    waitTimeStartColumn = String.Concat(columnName.Split("_"c)(0), "_", CStr(noOfColumns - 7), "_WaitTimeStartDate_SystemCol")
                                    waitTimeEndColumn = String.Concat(columnName.Split("_"c)(0), "_", CStr(noOfColumns - 6), "_WaitTimeEndDate_SystemCol")
                                Else
                                    waitTimeStartColumn = String.Concat(columnName.Split("_"c)(0), "_", CStr(noOfColumns - 6), "_WaitTimeStartDate_SystemCol")
                                    waitTimeEndColumn = String.Concat(columnName.Split("_"c)(0), "_", CStr(noOfColumns - 5), "_WaitTimeEndDate_SystemCol")
                                End If

                                ' Rows without a start value are left unchanged. An empty end
                                ' value means the wait is still running, so it is measured up to
                                ' now.
                                If Not String.IsNullOrEmpty(gridview.Rows(iRow).Cells(waitTimeStartColumn).Value) Then

                                    Dim waitTimeStartDate As DateTime = Convert.ToDateTime(gridview.Rows(iRow).Cells(waitTimeStartColumn).Value)
                                    Dim waitTimeEndDate As DateTime

                                    If Not String.IsNullOrEmpty(gridview.Rows(iRow).Cells(waitTimeEndColumn).Value) Then
                                        waitTimeEndDate = Convert.ToDateTime(gridview.Rows(iRow).Cells(waitTimeEndColumn).Value)
                                    Else
                                        waitTimeEndDate = DateTime.Now
                                    End If

                                    ' Takes the first custom column whose MappedColumnName is
                                    ' WaitTime. The dictionary's enumeration order decides which
                                    ' one wins when several match.
                                    If waitTimeCustomColumn Is Nothing AndAlso CustomColumns IsNot Nothing Then
                                        For Each customColumn In CustomColumns
                                            If customColumn.Value.MappedColumnName = "WaitTime" Then
                                                waitTimeCustomColumn = customColumn.Value
                                                Exit For
                                            End If
                                        Next
                                    End If

                                    ' The format is found in DataTypeFormats by the definition's
                                    ' DataTypeFormatSys. Without both a definition and a format,
                                    ' no cell is updated.
                                    If waitTimeCustomColumn IsNot Nothing AndAlso waitTimeDataType Is Nothing AndAlso DataTypeFormats IsNot Nothing AndAlso DataTypeFormats.ContainsKey(waitTimeCustomColumn.DataTypeFormatSys) Then
                                        waitTimeDataType = DataTypeFormats(waitTimeCustomColumn.DataTypeFormatSys)
                                    End If
                                    If waitTimeCustomColumn IsNot Nothing AndAlso waitTimeDataType IsNot Nothing Then
                                        Dim waitTime As TimeSpan = waitTimeEndDate - waitTimeStartDate
                                        ' Example: a start of 10:00 with no end at 10:45 gives 45
                                        ' minutes. A start of 10:50 with an end of 10:45 gives a
                                        ' negative span, which is shown as zero.
                                        If waitTime.Ticks < 0 Then
                                            waitTime = New TimeSpan()
                                        End If
                                        ' The formatted text replaces the cell's value on every
                                        ' tick, so the shown wait keeps growing until an end value
                                        ' appears.
                                        gridview.Rows(iRow).Cells(columnName).Value = BasicData.BDCustomColumns.GetColumnValueFormatted(waitTimeCustomColumn, waitTimeDataType, waitTime)
                                    End If
                                End If
                            End If
                        Next
                    Next
                End If
            Next

        Catch ex As Exception
            Main.Log.WriteLine(ex)
        End Try
    End Sub


End Class
