Partial Class frmAddEditView
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.tabViewSettings = New System.Windows.Forms.TabControl()
        Me.tabGeneral = New System.Windows.Forms.TabPage()
        Me.tabFiltering = New System.Windows.Forms.TabPage()
        Me.tabStandard = New System.Windows.Forms.TabPage()
        Me.tabColumns = New System.Windows.Forms.TabPage()
        Me.tabColumnHeaders = New System.Windows.Forms.TabPage()
        Me.tabGroupByHeaders = New System.Windows.Forms.TabPage()
        Me.tabHTMLBoards = New System.Windows.Forms.TabPage()
        Me.lblViewName = New System.Windows.Forms.Label()
        Me.txtViewName = New System.Windows.Forms.TextBox()
        Me.gbBoardType = New System.Windows.Forms.GroupBox()
        Me.rbDisplayUsers = New System.Windows.Forms.RadioButton()
        Me.rbDisplayGuests = New System.Windows.Forms.RadioButton()
        Me.rbDisplayBoth = New System.Windows.Forms.RadioButton()
        Me.rbDisplayResources = New System.Windows.Forms.RadioButton()
        Me.lblFontSize = New System.Windows.Forms.Label()
        Me.txtFontSize = New System.Windows.Forms.TextBox()
        Me.lblFontColor = New System.Windows.Forms.Label()
        Me.panelColor = New System.Windows.Forms.Panel()
        Me.lblRepeatColumnSet = New System.Windows.Forms.Label()
        Me.txtRepeatColumnSet = New System.Windows.Forms.TextBox()
        Me.lblTimes = New System.Windows.Forms.Label()
        Me.lblInterval = New System.Windows.Forms.Label()
        Me.txtInterval = New System.Windows.Forms.TextBox()
        Me.lblMintues = New System.Windows.Forms.Label()
        Me.lblSortColumn = New System.Windows.Forms.Label()
        Me.cobColumns = New System.Windows.Forms.ComboBox()
        Me.rdoStandardBoard = New System.Windows.Forms.RadioButton()
        Me.rdoHTMLBoard = New System.Windows.Forms.RadioButton()
        Me.lblFilterLocation = New System.Windows.Forms.Label()
        Me.cobLocation = New System.Windows.Forms.ComboBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.cobStatusLocation = New System.Windows.Forms.ComboBox()
        Me.lblFilterStatus = New System.Windows.Forms.Label()
        Me.chkAllStatuses = New System.Windows.Forms.CheckBox()
        Me.lstStatuses = New System.Windows.Forms.ListView()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.chkAllGroups = New System.Windows.Forms.CheckBox()
        Me.lstGroups = New System.Windows.Forms.ListView()
        Me.chkShowColumnsHeader = New System.Windows.Forms.CheckBox()
        Me.chkShowRefreshingIn = New System.Windows.Forms.CheckBox()
        Me.chkAutoScroll = New System.Windows.Forms.CheckBox()
        Me.lblAutoScrollInterval = New System.Windows.Forms.Label()
        Me.txtAutoScrollInterval = New System.Windows.Forms.TextBox()
        Me.lblAutoScrollSec = New System.Windows.Forms.Label()
        Me.chkGrouping = New System.Windows.Forms.CheckBox()
        Me.lblGroupBy = New System.Windows.Forms.Label()
        Me.cobGroupBy = New HelperLibrary.AdvComboBox()
        Me.groupBoxStyle = New System.Windows.Forms.GroupBox()
        Me.lblGroupScrollInterval = New System.Windows.Forms.Label()
        Me.txtGroupScrollInterval = New System.Windows.Forms.TextBox()
        Me.lblGroupScrollSec = New System.Windows.Forms.Label()
        Me.chkHideEmptyGroups = New System.Windows.Forms.CheckBox()
        Me.rbtnHeader = New System.Windows.Forms.RadioButton()
        Me.rbtnPerPage = New System.Windows.Forms.RadioButton()
        Me.rbtnSideBySide = New System.Windows.Forms.RadioButton()
        Me.lblViewColumns = New System.Windows.Forms.Label()
        Me.dgvColumns = New System.Windows.Forms.DataGridView()
        Me.lblUserStatusColor = New System.Windows.Forms.Label()
        Me.panelUseStatusColor = New System.Windows.Forms.Panel()
        Me.cmdShowContextMenu = New System.Windows.Forms.Button()
        Me.cmdShowAll = New System.Windows.Forms.Button()
        Me.cmdHideAll = New System.Windows.Forms.Button()
        Me.lblResolution = New System.Windows.Forms.Label()
        Me.lblTotalViewWidth = New System.Windows.Forms.Label()
        Me.lstHTMLBoards = New System.Windows.Forms.ListView()
        Me.btnHTMLDesigner = New System.Windows.Forms.Button()
        Me.btnHTMLResources = New System.Windows.Forms.Button()
        Me.cmdSave = New System.Windows.Forms.Button()
        Me.cmdCancel = New System.Windows.Forms.Button()
        Me.viewLoader = New System.Windows.Forms.FlowLayoutPanel()
        Me.pbViewLoader = New AForge.Controls.PictureBox()
        Me.cmsGridHeader = New System.Windows.Forms.ContextMenu()
        Me.bwLoadView = New System.ComponentModel.BackgroundWorker()
        Me.tabViewSettings.SuspendLayout()
        Me.tabGeneral.SuspendLayout()
        Me.tabFiltering.SuspendLayout()
        Me.tabStandard.SuspendLayout()
        Me.tabColumns.SuspendLayout()
        Me.tabColumnHeaders.SuspendLayout()
        Me.tabGroupByHeaders.SuspendLayout()
        Me.tabHTMLBoards.SuspendLayout()
        Me.gbBoardType.SuspendLayout()
        Me.groupBoxStyle.SuspendLayout()
        Me.panelUseStatusColor.SuspendLayout()
        Me.viewLoader.SuspendLayout()
        Me.panelColor.SuspendLayout()
        CType(Me.dgvColumns, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgvColumnHeaders, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgvGroupByHeaders, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbViewLoader, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'tabViewSettings
        '
        Me.tabViewSettings.Controls.Add(Me.tabGeneral)
        Me.tabViewSettings.Controls.Add(Me.tabFiltering)
        Me.tabViewSettings.Controls.Add(Me.tabStandard)
        Me.tabViewSettings.Controls.Add(Me.tabColumns)
        Me.tabViewSettings.Controls.Add(Me.tabColumnHeaders)
        Me.tabViewSettings.Controls.Add(Me.tabGroupByHeaders)
        Me.tabViewSettings.Controls.Add(Me.tabHTMLBoards)
        Me.tabViewSettings.Location = New System.Drawing.Point(0, 0)
        Me.tabViewSettings.Name = "tabViewSettings"
        Me.tabViewSettings.Size = New System.Drawing.Size(320, 205)
        Me.tabViewSettings.TabIndex = 0
        Me.tabViewSettings.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.tabViewSettings.SelectedIndex = 0
        '
        'tabGeneral
        '
        Me.tabGeneral.Controls.Add(Me.lblViewName)
        Me.tabGeneral.Controls.Add(Me.txtViewName)
        Me.tabGeneral.Controls.Add(Me.gbBoardType)
        Me.tabGeneral.Controls.Add(Me.rbDisplayUsers)
        Me.tabGeneral.Controls.Add(Me.rbDisplayGuests)
        Me.tabGeneral.Controls.Add(Me.rbDisplayBoth)
        Me.tabGeneral.Controls.Add(Me.rbDisplayResources)
        Me.tabGeneral.Controls.Add(Me.lblFontSize)
        Me.tabGeneral.Controls.Add(Me.txtFontSize)
        Me.tabGeneral.Controls.Add(Me.lblFontColor)
        Me.tabGeneral.Controls.Add(Me.panelColor)
        Me.tabGeneral.Controls.Add(Me.lblRepeatColumnSet)
        Me.tabGeneral.Controls.Add(Me.txtRepeatColumnSet)
        Me.tabGeneral.Controls.Add(Me.lblTimes)
        Me.tabGeneral.Controls.Add(Me.lblInterval)
        Me.tabGeneral.Controls.Add(Me.txtInterval)
        Me.tabGeneral.Controls.Add(Me.lblMintues)
        Me.tabGeneral.Controls.Add(Me.lblSortColumn)
        Me.tabGeneral.Controls.Add(Me.cobColumns)
        Me.tabGeneral.Location = New System.Drawing.Point(4, 22)
        Me.tabGeneral.Name = "tabGeneral"
        Me.tabGeneral.Size = New System.Drawing.Size(312, 179)
        Me.tabGeneral.TabIndex = 1
        Me.tabGeneral.Text = "General"
        Me.tabGeneral.BackColor = System.Drawing.Color.White
        '
        'lblViewName
        '
        Me.lblViewName.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.lblViewName.Location = New System.Drawing.Point(6, 8)
        Me.lblViewName.Name = "lblViewName"
        Me.lblViewName.Size = New System.Drawing.Size(80, 15)
        Me.lblViewName.TabIndex = 2
        Me.lblViewName.Text = "View Name:"
        '
        'txtViewName
        '
        Me.txtViewName.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.txtViewName.Location = New System.Drawing.Point(90, 5)
        Me.txtViewName.Name = "txtViewName"
        Me.txtViewName.Size = New System.Drawing.Size(210, 20)
        Me.txtViewName.TabIndex = 3
        Me.txtViewName.MaxLength = 50
        '
        'gbBoardType
        '
        Me.gbBoardType.Controls.Add(Me.rdoStandardBoard)
        Me.gbBoardType.Controls.Add(Me.rdoHTMLBoard)
        Me.gbBoardType.Location = New System.Drawing.Point(6, 28)
        Me.gbBoardType.Name = "gbBoardType"
        Me.gbBoardType.Size = New System.Drawing.Size(294, 36)
        Me.gbBoardType.TabIndex = 4
        Me.gbBoardType.Text = "Board Type"
        Me.gbBoardType.Font = New System.Drawing.Font("Tahoma", 8.0!)
        '
        'rdoStandardBoard
        '
        Me.rdoStandardBoard.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.rdoStandardBoard.Location = New System.Drawing.Point(10, 14)
        Me.rdoStandardBoard.Name = "rdoStandardBoard"
        Me.rdoStandardBoard.Size = New System.Drawing.Size(120, 17)
        Me.rdoStandardBoard.TabIndex = 5
        Me.rdoStandardBoard.Text = "Standard Board"
        Me.rdoStandardBoard.Checked = True
        Me.rdoStandardBoard.TabStop = True
        '
        'rdoHTMLBoard
        '
        Me.rdoHTMLBoard.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.rdoHTMLBoard.Location = New System.Drawing.Point(150, 14)
        Me.rdoHTMLBoard.Name = "rdoHTMLBoard"
        Me.rdoHTMLBoard.Size = New System.Drawing.Size(120, 17)
        Me.rdoHTMLBoard.TabIndex = 6
        Me.rdoHTMLBoard.Text = "HTML Board"
        '
        'rbDisplayUsers
        '
        Me.rbDisplayUsers.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.rbDisplayUsers.Location = New System.Drawing.Point(6, 68)
        Me.rbDisplayUsers.Name = "rbDisplayUsers"
        Me.rbDisplayUsers.Size = New System.Drawing.Size(70, 17)
        Me.rbDisplayUsers.TabIndex = 7
        Me.rbDisplayUsers.Text = "Users"
        Me.rbDisplayUsers.Checked = True
        Me.rbDisplayUsers.TabStop = True
        '
        'rbDisplayGuests
        '
        Me.rbDisplayGuests.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.rbDisplayGuests.Location = New System.Drawing.Point(80, 68)
        Me.rbDisplayGuests.Name = "rbDisplayGuests"
        Me.rbDisplayGuests.Size = New System.Drawing.Size(70, 17)
        Me.rbDisplayGuests.TabIndex = 8
        Me.rbDisplayGuests.Text = "Visitors"
        '
        'rbDisplayBoth
        '
        Me.rbDisplayBoth.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.rbDisplayBoth.Location = New System.Drawing.Point(154, 68)
        Me.rbDisplayBoth.Name = "rbDisplayBoth"
        Me.rbDisplayBoth.Size = New System.Drawing.Size(60, 17)
        Me.rbDisplayBoth.TabIndex = 9
        Me.rbDisplayBoth.Text = "Both"
        '
        'rbDisplayResources
        '
        Me.rbDisplayResources.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.rbDisplayResources.Location = New System.Drawing.Point(218, 68)
        Me.rbDisplayResources.Name = "rbDisplayResources"
        Me.rbDisplayResources.Size = New System.Drawing.Size(90, 17)
        Me.rbDisplayResources.TabIndex = 10
        Me.rbDisplayResources.Text = "Resources"
        '
        'lblFontSize
        '
        Me.lblFontSize.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.lblFontSize.Location = New System.Drawing.Point(6, 92)
        Me.lblFontSize.Name = "lblFontSize"
        Me.lblFontSize.Size = New System.Drawing.Size(80, 15)
        Me.lblFontSize.TabIndex = 11
        Me.lblFontSize.Text = "Font Size:"
        '
        'txtFontSize
        '
        Me.txtFontSize.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.txtFontSize.Location = New System.Drawing.Point(90, 89)
        Me.txtFontSize.Name = "txtFontSize"
        Me.txtFontSize.Size = New System.Drawing.Size(40, 20)
        Me.txtFontSize.TabIndex = 12
        Me.txtFontSize.Text = "14"
        Me.txtFontSize.MaxLength = 3
        '
        'lblFontColor
        '
        Me.lblFontColor.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.lblFontColor.Location = New System.Drawing.Point(150, 92)
        Me.lblFontColor.Name = "lblFontColor"
        Me.lblFontColor.Size = New System.Drawing.Size(80, 15)
        Me.lblFontColor.TabIndex = 13
        Me.lblFontColor.Text = "Back Color:"
        '
        'panelColor
        '
        Me.panelColor.BackColor = System.Drawing.Color.White
        Me.panelColor.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.panelColor.Location = New System.Drawing.Point(234, 89)
        Me.panelColor.Name = "panelColor"
        Me.panelColor.Size = New System.Drawing.Size(40, 20)
        Me.panelColor.TabIndex = 14
        '
        'lblRepeatColumnSet
        '
        Me.lblRepeatColumnSet.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.lblRepeatColumnSet.Location = New System.Drawing.Point(6, 116)
        Me.lblRepeatColumnSet.Name = "lblRepeatColumnSet"
        Me.lblRepeatColumnSet.Size = New System.Drawing.Size(110, 15)
        Me.lblRepeatColumnSet.TabIndex = 15
        Me.lblRepeatColumnSet.Text = "Repeat Column Set:"
        '
        'txtRepeatColumnSet
        '
        Me.txtRepeatColumnSet.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.txtRepeatColumnSet.Location = New System.Drawing.Point(120, 113)
        Me.txtRepeatColumnSet.Name = "txtRepeatColumnSet"
        Me.txtRepeatColumnSet.Size = New System.Drawing.Size(40, 20)
        Me.txtRepeatColumnSet.TabIndex = 16
        Me.txtRepeatColumnSet.Text = "1"
        Me.txtRepeatColumnSet.MaxLength = 2
        '
        'lblTimes
        '
        Me.lblTimes.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.lblTimes.Location = New System.Drawing.Point(164, 116)
        Me.lblTimes.Name = "lblTimes"
        Me.lblTimes.Size = New System.Drawing.Size(40, 15)
        Me.lblTimes.TabIndex = 17
        Me.lblTimes.Text = "times"
        '
        'lblInterval
        '
        Me.lblInterval.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.lblInterval.Location = New System.Drawing.Point(6, 140)
        Me.lblInterval.Name = "lblInterval"
        Me.lblInterval.Size = New System.Drawing.Size(110, 15)
        Me.lblInterval.TabIndex = 18
        Me.lblInterval.Text = "Refresh Interval:"
        '
        'txtInterval
        '
        Me.txtInterval.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.txtInterval.Location = New System.Drawing.Point(120, 137)
        Me.txtInterval.Name = "txtInterval"
        Me.txtInterval.Size = New System.Drawing.Size(40, 20)
        Me.txtInterval.TabIndex = 19
        Me.txtInterval.Text = "1"
        Me.txtInterval.MaxLength = 4
        '
        'lblMintues
        '
        Me.lblMintues.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.lblMintues.Location = New System.Drawing.Point(164, 140)
        Me.lblMintues.Name = "lblMintues"
        Me.lblMintues.Size = New System.Drawing.Size(50, 15)
        Me.lblMintues.TabIndex = 20
        Me.lblMintues.Text = "minutes"
        '
        'lblSortColumn
        '
        Me.lblSortColumn.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.lblSortColumn.Location = New System.Drawing.Point(6, 162)
        Me.lblSortColumn.Name = "lblSortColumn"
        Me.lblSortColumn.Size = New System.Drawing.Size(80, 15)
        Me.lblSortColumn.TabIndex = 21
        Me.lblSortColumn.Text = "Sort Column:"
        '
        'cobColumns
        '
        Me.cobColumns.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.cobColumns.Location = New System.Drawing.Point(90, 159)
        Me.cobColumns.Name = "cobColumns"
        Me.cobColumns.Size = New System.Drawing.Size(210, 21)
        Me.cobColumns.TabIndex = 22
        Me.cobColumns.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        '
        'tabFiltering
        '
        Me.tabFiltering.Controls.Add(Me.lblFilterLocation)
        Me.tabFiltering.Controls.Add(Me.cobLocation)
        Me.tabFiltering.Controls.Add(Me.Label2)
        Me.tabFiltering.Controls.Add(Me.cobStatusLocation)
        Me.tabFiltering.Controls.Add(Me.lblFilterStatus)
        Me.tabFiltering.Controls.Add(Me.chkAllStatuses)
        Me.tabFiltering.Controls.Add(Me.lstStatuses)
        Me.tabFiltering.Controls.Add(Me.Label3)
        Me.tabFiltering.Controls.Add(Me.chkAllGroups)
        Me.tabFiltering.Controls.Add(Me.lstGroups)
        Me.tabFiltering.Location = New System.Drawing.Point(4, 22)
        Me.tabFiltering.Name = "tabFiltering"
        Me.tabFiltering.Size = New System.Drawing.Size(312, 179)
        Me.tabFiltering.TabIndex = 23
        Me.tabFiltering.Text = "Filtering"
        Me.tabFiltering.BackColor = System.Drawing.Color.White
        '
        'lblFilterLocation
        '
        Me.lblFilterLocation.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.lblFilterLocation.Location = New System.Drawing.Point(6, 8)
        Me.lblFilterLocation.Name = "lblFilterLocation"
        Me.lblFilterLocation.Size = New System.Drawing.Size(100, 15)
        Me.lblFilterLocation.TabIndex = 24
        Me.lblFilterLocation.Text = "Location:"
        '
        'cobLocation
        '
        Me.cobLocation.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.cobLocation.Location = New System.Drawing.Point(110, 5)
        Me.cobLocation.Name = "cobLocation"
        Me.cobLocation.Size = New System.Drawing.Size(190, 21)
        Me.cobLocation.TabIndex = 25
        Me.cobLocation.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        '
        'Label2
        '
        Me.Label2.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.Label2.Location = New System.Drawing.Point(6, 32)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(100, 15)
        Me.Label2.TabIndex = 26
        Me.Label2.Text = "Status Location:"
        '
        'cobStatusLocation
        '
        Me.cobStatusLocation.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.cobStatusLocation.Location = New System.Drawing.Point(110, 29)
        Me.cobStatusLocation.Name = "cobStatusLocation"
        Me.cobStatusLocation.Size = New System.Drawing.Size(190, 21)
        Me.cobStatusLocation.TabIndex = 27
        Me.cobStatusLocation.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        '
        'lblFilterStatus
        '
        Me.lblFilterStatus.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.lblFilterStatus.Location = New System.Drawing.Point(6, 56)
        Me.lblFilterStatus.Name = "lblFilterStatus"
        Me.lblFilterStatus.Size = New System.Drawing.Size(70, 15)
        Me.lblFilterStatus.TabIndex = 28
        Me.lblFilterStatus.Text = "Statuses:"
        '
        'chkAllStatuses
        '
        Me.chkAllStatuses.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.chkAllStatuses.Location = New System.Drawing.Point(80, 55)
        Me.chkAllStatuses.Name = "chkAllStatuses"
        Me.chkAllStatuses.Size = New System.Drawing.Size(70, 17)
        Me.chkAllStatuses.TabIndex = 29
        Me.chkAllStatuses.Text = "All"
        '
        'lstStatuses
        '
        Me.lstStatuses.Location = New System.Drawing.Point(6, 74)
        Me.lstStatuses.Name = "lstStatuses"
        Me.lstStatuses.Size = New System.Drawing.Size(145, 100)
        Me.lstStatuses.TabIndex = 30
        Me.lstStatuses.View = System.Windows.Forms.View.Details
        Me.lstStatuses.CheckBoxes = True
        Me.lstStatuses.FullRowSelect = True
        Me.lstStatuses.UseCompatibleStateImageBehavior = False
        '
        'Label3
        '
        Me.Label3.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.Label3.Location = New System.Drawing.Point(157, 56)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(70, 15)
        Me.Label3.TabIndex = 31
        Me.Label3.Text = "Groups:"
        '
        'chkAllGroups
        '
        Me.chkAllGroups.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.chkAllGroups.Location = New System.Drawing.Point(231, 55)
        Me.chkAllGroups.Name = "chkAllGroups"
        Me.chkAllGroups.Size = New System.Drawing.Size(70, 17)
        Me.chkAllGroups.TabIndex = 32
        Me.chkAllGroups.Text = "All"
        '
        'lstGroups
        '
        Me.lstGroups.Location = New System.Drawing.Point(157, 74)
        Me.lstGroups.Name = "lstGroups"
        Me.lstGroups.Size = New System.Drawing.Size(145, 100)
        Me.lstGroups.TabIndex = 33
        Me.lstGroups.View = System.Windows.Forms.View.Details
        Me.lstGroups.CheckBoxes = True
        Me.lstGroups.FullRowSelect = True
        Me.lstGroups.UseCompatibleStateImageBehavior = False
        '
        'tabStandard
        '
        Me.tabStandard.Controls.Add(Me.chkShowColumnsHeader)
        Me.tabStandard.Controls.Add(Me.chkShowRefreshingIn)
        Me.tabStandard.Controls.Add(Me.chkAutoScroll)
        Me.tabStandard.Controls.Add(Me.lblAutoScrollInterval)
        Me.tabStandard.Controls.Add(Me.txtAutoScrollInterval)
        Me.tabStandard.Controls.Add(Me.lblAutoScrollSec)
        Me.tabStandard.Controls.Add(Me.chkGrouping)
        Me.tabStandard.Controls.Add(Me.lblGroupBy)
        Me.tabStandard.Controls.Add(Me.cobGroupBy)
        Me.tabStandard.Controls.Add(Me.groupBoxStyle)
        Me.tabStandard.Controls.Add(Me.lblGroupScrollInterval)
        Me.tabStandard.Controls.Add(Me.txtGroupScrollInterval)
        Me.tabStandard.Controls.Add(Me.lblGroupScrollSec)
        Me.tabStandard.Controls.Add(Me.chkHideEmptyGroups)
        Me.tabStandard.Location = New System.Drawing.Point(4, 22)
        Me.tabStandard.Name = "tabStandard"
        Me.tabStandard.Size = New System.Drawing.Size(312, 179)
        Me.tabStandard.TabIndex = 34
        Me.tabStandard.Text = "Standard"
        Me.tabStandard.BackColor = System.Drawing.Color.White
        '
        'chkShowColumnsHeader
        '
        Me.chkShowColumnsHeader.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.chkShowColumnsHeader.Location = New System.Drawing.Point(6, 6)
        Me.chkShowColumnsHeader.Name = "chkShowColumnsHeader"
        Me.chkShowColumnsHeader.Size = New System.Drawing.Size(150, 17)
        Me.chkShowColumnsHeader.TabIndex = 35
        Me.chkShowColumnsHeader.Text = "Show Column Headers"
        Me.chkShowColumnsHeader.Checked = True
        Me.chkShowColumnsHeader.CheckState = System.Windows.Forms.CheckState.Checked
        '
        'chkShowRefreshingIn
        '
        Me.chkShowRefreshingIn.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.chkShowRefreshingIn.Location = New System.Drawing.Point(160, 6)
        Me.chkShowRefreshingIn.Name = "chkShowRefreshingIn"
        Me.chkShowRefreshingIn.Size = New System.Drawing.Size(150, 17)
        Me.chkShowRefreshingIn.TabIndex = 36
        Me.chkShowRefreshingIn.Text = "Show Refreshing In"
        '
        'chkAutoScroll
        '
        Me.chkAutoScroll.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.chkAutoScroll.Location = New System.Drawing.Point(6, 28)
        Me.chkAutoScroll.Name = "chkAutoScroll"
        Me.chkAutoScroll.Size = New System.Drawing.Size(90, 17)
        Me.chkAutoScroll.TabIndex = 37
        Me.chkAutoScroll.Text = "Auto Scroll"
        '
        'lblAutoScrollInterval
        '
        Me.lblAutoScrollInterval.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.lblAutoScrollInterval.Location = New System.Drawing.Point(100, 29)
        Me.lblAutoScrollInterval.Name = "lblAutoScrollInterval"
        Me.lblAutoScrollInterval.Size = New System.Drawing.Size(60, 15)
        Me.lblAutoScrollInterval.TabIndex = 38
        Me.lblAutoScrollInterval.Text = "Interval:"
        '
        'txtAutoScrollInterval
        '
        Me.txtAutoScrollInterval.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.txtAutoScrollInterval.Location = New System.Drawing.Point(160, 26)
        Me.txtAutoScrollInterval.Name = "txtAutoScrollInterval"
        Me.txtAutoScrollInterval.Size = New System.Drawing.Size(40, 20)
        Me.txtAutoScrollInterval.TabIndex = 39
        Me.txtAutoScrollInterval.Enabled = False
        Me.txtAutoScrollInterval.MaxLength = 4
        '
        'lblAutoScrollSec
        '
        Me.lblAutoScrollSec.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.lblAutoScrollSec.Location = New System.Drawing.Point(204, 29)
        Me.lblAutoScrollSec.Name = "lblAutoScrollSec"
        Me.lblAutoScrollSec.Size = New System.Drawing.Size(40, 15)
        Me.lblAutoScrollSec.TabIndex = 40
        Me.lblAutoScrollSec.Text = "sec"
        '
        'chkGrouping
        '
        Me.chkGrouping.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.chkGrouping.Location = New System.Drawing.Point(6, 52)
        Me.chkGrouping.Name = "chkGrouping"
        Me.chkGrouping.Size = New System.Drawing.Size(90, 17)
        Me.chkGrouping.TabIndex = 41
        Me.chkGrouping.Text = "Grouping"
        '
        'lblGroupBy
        '
        Me.lblGroupBy.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.lblGroupBy.Location = New System.Drawing.Point(100, 53)
        Me.lblGroupBy.Name = "lblGroupBy"
        Me.lblGroupBy.Size = New System.Drawing.Size(60, 15)
        Me.lblGroupBy.TabIndex = 42
        Me.lblGroupBy.Text = "Group By:"
        '
        'cobGroupBy
        '
        Me.cobGroupBy.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.cobGroupBy.Location = New System.Drawing.Point(160, 50)
        Me.cobGroupBy.Name = "cobGroupBy"
        Me.cobGroupBy.Size = New System.Drawing.Size(140, 21)
        Me.cobGroupBy.TabIndex = 43
        Me.cobGroupBy.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cobGroupBy.Enabled = False
        '
        'groupBoxStyle
        '
        Me.groupBoxStyle.Controls.Add(Me.rbtnHeader)
        Me.groupBoxStyle.Controls.Add(Me.rbtnPerPage)
        Me.groupBoxStyle.Controls.Add(Me.rbtnSideBySide)
        Me.groupBoxStyle.Location = New System.Drawing.Point(6, 76)
        Me.groupBoxStyle.Name = "groupBoxStyle"
        Me.groupBoxStyle.Size = New System.Drawing.Size(294, 40)
        Me.groupBoxStyle.TabIndex = 44
        Me.groupBoxStyle.Text = "Group Style"
        Me.groupBoxStyle.Enabled = False
        Me.groupBoxStyle.Font = New System.Drawing.Font("Tahoma", 8.0!)
        '
        'rbtnHeader
        '
        Me.rbtnHeader.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.rbtnHeader.Location = New System.Drawing.Point(8, 16)
        Me.rbtnHeader.Name = "rbtnHeader"
        Me.rbtnHeader.Size = New System.Drawing.Size(80, 17)
        Me.rbtnHeader.TabIndex = 45
        Me.rbtnHeader.Text = "Header"
        Me.rbtnHeader.Checked = True
        Me.rbtnHeader.TabStop = True
        '
        'rbtnPerPage
        '
        Me.rbtnPerPage.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.rbtnPerPage.Location = New System.Drawing.Point(98, 16)
        Me.rbtnPerPage.Name = "rbtnPerPage"
        Me.rbtnPerPage.Size = New System.Drawing.Size(90, 17)
        Me.rbtnPerPage.TabIndex = 46
        Me.rbtnPerPage.Text = "Per Page"
        '
        'rbtnSideBySide
        '
        Me.rbtnSideBySide.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.rbtnSideBySide.Location = New System.Drawing.Point(190, 16)
        Me.rbtnSideBySide.Name = "rbtnSideBySide"
        Me.rbtnSideBySide.Size = New System.Drawing.Size(96, 17)
        Me.rbtnSideBySide.TabIndex = 47
        Me.rbtnSideBySide.Text = "Side by Side"
        '
        'lblGroupScrollInterval
        '
        Me.lblGroupScrollInterval.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.lblGroupScrollInterval.Location = New System.Drawing.Point(6, 125)
        Me.lblGroupScrollInterval.Name = "lblGroupScrollInterval"
        Me.lblGroupScrollInterval.Size = New System.Drawing.Size(130, 15)
        Me.lblGroupScrollInterval.TabIndex = 48
        Me.lblGroupScrollInterval.Text = "Group Scroll Interval:"
        '
        'txtGroupScrollInterval
        '
        Me.txtGroupScrollInterval.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.txtGroupScrollInterval.Location = New System.Drawing.Point(140, 122)
        Me.txtGroupScrollInterval.Name = "txtGroupScrollInterval"
        Me.txtGroupScrollInterval.Size = New System.Drawing.Size(40, 20)
        Me.txtGroupScrollInterval.TabIndex = 49
        Me.txtGroupScrollInterval.Enabled = False
        Me.txtGroupScrollInterval.MaxLength = 4
        '
        'lblGroupScrollSec
        '
        Me.lblGroupScrollSec.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.lblGroupScrollSec.Location = New System.Drawing.Point(184, 125)
        Me.lblGroupScrollSec.Name = "lblGroupScrollSec"
        Me.lblGroupScrollSec.Size = New System.Drawing.Size(40, 15)
        Me.lblGroupScrollSec.TabIndex = 50
        Me.lblGroupScrollSec.Text = "sec"
        '
        'chkHideEmptyGroups
        '
        Me.chkHideEmptyGroups.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.chkHideEmptyGroups.Location = New System.Drawing.Point(6, 148)
        Me.chkHideEmptyGroups.Name = "chkHideEmptyGroups"
        Me.chkHideEmptyGroups.Size = New System.Drawing.Size(150, 17)
        Me.chkHideEmptyGroups.TabIndex = 51
        Me.chkHideEmptyGroups.Text = "Hide Empty Groups"
        '
        'tabColumns
        '
        Me.tabColumns.Controls.Add(Me.lblViewColumns)
        Me.tabColumns.Controls.Add(Me.dgvColumns)
        Me.tabColumns.Controls.Add(Me.lblUserStatusColor)
        Me.tabColumns.Controls.Add(Me.panelUseStatusColor)
        Me.tabColumns.Controls.Add(Me.cmdShowContextMenu)
        Me.tabColumns.Controls.Add(Me.cmdShowAll)
        Me.tabColumns.Controls.Add(Me.cmdHideAll)
        Me.tabColumns.Controls.Add(Me.lblResolution)
        Me.tabColumns.Controls.Add(Me.lblTotalViewWidth)
        Me.tabColumns.Location = New System.Drawing.Point(4, 22)
        Me.tabColumns.Name = "tabColumns"
        Me.tabColumns.Size = New System.Drawing.Size(312, 179)
        Me.tabColumns.TabIndex = 52
        Me.tabColumns.Text = "Columns"
        Me.tabColumns.BackColor = System.Drawing.Color.White
        '
        'lblViewColumns
        '
        Me.lblViewColumns.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.lblViewColumns.Location = New System.Drawing.Point(6, 4)
        Me.lblViewColumns.Name = "lblViewColumns"
        Me.lblViewColumns.Size = New System.Drawing.Size(150, 15)
        Me.lblViewColumns.TabIndex = 53
        Me.lblViewColumns.Text = "View Columns:"
        '
        'dgvColumns
        '
        Me.dgvColumns.Location = New System.Drawing.Point(6, 22)
        Me.dgvColumns.Name = "dgvColumns"
        Me.dgvColumns.Size = New System.Drawing.Size(300, 90)
        Me.dgvColumns.TabIndex = 54
        Me.dgvColumns.AllowUserToAddRows = False
        Me.dgvColumns.AllowUserToDeleteRows = False
        Me.dgvColumns.BackgroundColor = System.Drawing.Color.White
        Me.dgvColumns.RowHeadersVisible = False
        Me.dgvColumns.AllowUserToOrderColumns = True
        '
        'lblUserStatusColor
        '
        Me.lblUserStatusColor.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.lblUserStatusColor.Location = New System.Drawing.Point(6, 116)
        Me.lblUserStatusColor.Name = "lblUserStatusColor"
        Me.lblUserStatusColor.Size = New System.Drawing.Size(150, 15)
        Me.lblUserStatusColor.TabIndex = 55
        Me.lblUserStatusColor.Text = "Use status color:"
        '
        'panelUseStatusColor
        '
        Me.panelUseStatusColor.AutoScroll = True
        Me.panelUseStatusColor.Location = New System.Drawing.Point(6, 132)
        Me.panelUseStatusColor.Name = "panelUseStatusColor"
        Me.panelUseStatusColor.Size = New System.Drawing.Size(300, 20)
        Me.panelUseStatusColor.TabIndex = 56
        '
        'cmdShowContextMenu
        '
        Me.cmdShowContextMenu.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.cmdShowContextMenu.Location = New System.Drawing.Point(6, 155)
        Me.cmdShowContextMenu.Name = "cmdShowContextMenu"
        Me.cmdShowContextMenu.Size = New System.Drawing.Size(90, 20)
        Me.cmdShowContextMenu.TabIndex = 57
        Me.cmdShowContextMenu.Text = "Columns..."
        '
        'cmdShowAll
        '
        Me.cmdShowAll.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.cmdShowAll.Location = New System.Drawing.Point(100, 155)
        Me.cmdShowAll.Name = "cmdShowAll"
        Me.cmdShowAll.Size = New System.Drawing.Size(70, 20)
        Me.cmdShowAll.TabIndex = 58
        Me.cmdShowAll.Text = "Show All"
        '
        'cmdHideAll
        '
        Me.cmdHideAll.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.cmdHideAll.Location = New System.Drawing.Point(174, 155)
        Me.cmdHideAll.Name = "cmdHideAll"
        Me.cmdHideAll.Size = New System.Drawing.Size(70, 20)
        Me.cmdHideAll.TabIndex = 59
        Me.cmdHideAll.Text = "Hide All"
        '
        'lblResolution
        '
        Me.lblResolution.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.lblResolution.Location = New System.Drawing.Point(160, 4)
        Me.lblResolution.Name = "lblResolution"
        Me.lblResolution.Size = New System.Drawing.Size(146, 15)
        Me.lblResolution.TabIndex = 60
        Me.lblResolution.Text = ""
        Me.lblResolution.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblTotalViewWidth
        '
        Me.lblTotalViewWidth.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.lblTotalViewWidth.Location = New System.Drawing.Point(248, 158)
        Me.lblTotalViewWidth.Name = "lblTotalViewWidth"
        Me.lblTotalViewWidth.Size = New System.Drawing.Size(58, 15)
        Me.lblTotalViewWidth.TabIndex = 61
        Me.lblTotalViewWidth.Text = ""
        Me.lblTotalViewWidth.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'tabColumnHeaders
        '
        Me.tabColumnHeaders.Controls.Add(Me.dgvColumnHeaders)
        Me.tabColumnHeaders.Location = New System.Drawing.Point(4, 22)
        Me.tabColumnHeaders.Name = "tabColumnHeaders"
        Me.tabColumnHeaders.Size = New System.Drawing.Size(312, 179)
        Me.tabColumnHeaders.TabIndex = 62
        Me.tabColumnHeaders.Text = "Column Headers"
        Me.tabColumnHeaders.BackColor = System.Drawing.Color.White
        '
        'dgvColumnHeaders
        '
        Me.dgvColumnHeaders.Location = New System.Drawing.Point(6, 6)
        Me.dgvColumnHeaders.Name = "dgvColumnHeaders"
        Me.dgvColumnHeaders.Size = New System.Drawing.Size(300, 167)
        Me.dgvColumnHeaders.TabIndex = 63
        Me.dgvColumnHeaders.AllowUserToAddRows = False
        Me.dgvColumnHeaders.AllowUserToDeleteRows = False
        Me.dgvColumnHeaders.BackgroundColor = System.Drawing.Color.White
        Me.dgvColumnHeaders.RowHeadersVisible = False
        '
        'tabGroupByHeaders
        '
        Me.tabGroupByHeaders.Controls.Add(Me.dgvGroupByHeaders)
        Me.tabGroupByHeaders.Location = New System.Drawing.Point(4, 22)
        Me.tabGroupByHeaders.Name = "tabGroupByHeaders"
        Me.tabGroupByHeaders.Size = New System.Drawing.Size(312, 179)
        Me.tabGroupByHeaders.TabIndex = 64
        Me.tabGroupByHeaders.Text = "Group By Headers"
        Me.tabGroupByHeaders.BackColor = System.Drawing.Color.White
        '
        'dgvGroupByHeaders
        '
        Me.dgvGroupByHeaders.Location = New System.Drawing.Point(6, 6)
        Me.dgvGroupByHeaders.Name = "dgvGroupByHeaders"
        Me.dgvGroupByHeaders.Size = New System.Drawing.Size(300, 167)
        Me.dgvGroupByHeaders.TabIndex = 65
        Me.dgvGroupByHeaders.AllowUserToAddRows = False
        Me.dgvGroupByHeaders.AllowUserToDeleteRows = False
        Me.dgvGroupByHeaders.BackgroundColor = System.Drawing.Color.White
        Me.dgvGroupByHeaders.RowHeadersVisible = False
        '
        'tabHTMLBoards
        '
        Me.tabHTMLBoards.Controls.Add(Me.lstHTMLBoards)
        Me.tabHTMLBoards.Controls.Add(Me.btnHTMLDesigner)
        Me.tabHTMLBoards.Controls.Add(Me.btnHTMLResources)
        Me.tabHTMLBoards.Location = New System.Drawing.Point(4, 22)
        Me.tabHTMLBoards.Name = "tabHTMLBoards"
        Me.tabHTMLBoards.Size = New System.Drawing.Size(312, 179)
        Me.tabHTMLBoards.TabIndex = 66
        Me.tabHTMLBoards.Text = "HTML Boards"
        Me.tabHTMLBoards.BackColor = System.Drawing.Color.White
        '
        'lstHTMLBoards
        '
        Me.lstHTMLBoards.Location = New System.Drawing.Point(6, 6)
        Me.lstHTMLBoards.Name = "lstHTMLBoards"
        Me.lstHTMLBoards.Size = New System.Drawing.Size(300, 140)
        Me.lstHTMLBoards.TabIndex = 67
        Me.lstHTMLBoards.View = System.Windows.Forms.View.Details
        Me.lstHTMLBoards.CheckBoxes = True
        Me.lstHTMLBoards.FullRowSelect = True
        Me.lstHTMLBoards.UseCompatibleStateImageBehavior = False
        '
        'btnHTMLDesigner
        '
        Me.btnHTMLDesigner.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.btnHTMLDesigner.Location = New System.Drawing.Point(6, 151)
        Me.btnHTMLDesigner.Name = "btnHTMLDesigner"
        Me.btnHTMLDesigner.Size = New System.Drawing.Size(100, 22)
        Me.btnHTMLDesigner.TabIndex = 68
        Me.btnHTMLDesigner.Text = "Designer"
        '
        'btnHTMLResources
        '
        Me.btnHTMLResources.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.btnHTMLResources.Location = New System.Drawing.Point(110, 151)
        Me.btnHTMLResources.Name = "btnHTMLResources"
        Me.btnHTMLResources.Size = New System.Drawing.Size(100, 22)
        Me.btnHTMLResources.TabIndex = 69
        Me.btnHTMLResources.Text = "Resources"
        '
        'cmdSave
        '
        Me.cmdSave.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.cmdSave.Location = New System.Drawing.Point(61, 210)
        Me.cmdSave.Name = "cmdSave"
        Me.cmdSave.Size = New System.Drawing.Size(70, 25)
        Me.cmdSave.TabIndex = 70
        Me.cmdSave.Text = "&Save"
        '
        'cmdCancel
        '
        Me.cmdCancel.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.cmdCancel.Location = New System.Drawing.Point(189, 210)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(70, 25)
        Me.cmdCancel.TabIndex = 71
        Me.cmdCancel.Text = "&Cancel"
        '
        'viewLoader
        '
        Me.viewLoader.Controls.Add(Me.pbViewLoader)
        Me.viewLoader.Location = New System.Drawing.Point(0, 0)
        Me.viewLoader.Name = "viewLoader"
        Me.viewLoader.Size = New System.Drawing.Size(320, 240)
        Me.viewLoader.TabIndex = 72
        Me.viewLoader.BackColor = System.Drawing.Color.White
        '
        'pbViewLoader
        '
        Me.pbViewLoader.Location = New System.Drawing.Point(144, 104)
        Me.pbViewLoader.Name = "pbViewLoader"
        Me.pbViewLoader.Size = New System.Drawing.Size(32, 32)
        Me.pbViewLoader.TabStop = False
        '
        'bwLoadView
        '
        Me.bwLoadView.WorkerSupportsCancellation = True
        '
        'frmAddEditView
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(320, 240)
        Me.ControlBox = False
        Me.Controls.Add(Me.viewLoader)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.cmdSave)
        Me.Controls.Add(Me.tabViewSettings)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "frmAddEditView"
        Me.Text = "Add/Edit View"
        CType(Me.dgvColumns, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgvColumnHeaders, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgvGroupByHeaders, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pbViewLoader, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabViewSettings.ResumeLayout(False)
        Me.tabGeneral.ResumeLayout(False)
        Me.tabFiltering.ResumeLayout(False)
        Me.tabStandard.ResumeLayout(False)
        Me.tabColumns.ResumeLayout(False)
        Me.tabColumnHeaders.ResumeLayout(False)
        Me.tabGroupByHeaders.ResumeLayout(False)
        Me.tabHTMLBoards.ResumeLayout(False)
        Me.gbBoardType.ResumeLayout(False)
        Me.groupBoxStyle.ResumeLayout(False)
        Me.panelUseStatusColor.ResumeLayout(False)
        Me.viewLoader.ResumeLayout(False)
        Me.panelColor.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
