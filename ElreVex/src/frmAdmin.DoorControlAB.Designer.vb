Partial Public Class frmAdmin
    Inherits ElreVex.frmBase

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  Do not modify it
    'using the code editor.

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart8()
        Me.cmdNewReturningButton.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdNewReturningButton.ForeColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.cmdNewReturningButton.Location = New System.Drawing.Point(67, 127)
        Me.cmdNewReturningButton.Name = "cmdNewReturningButton"
        Me.cmdNewReturningButton.Size = New System.Drawing.Size(52, 20)
        Me.cmdNewReturningButton.TabIndex = 1
        Me.cmdNewReturningButton.Text = "New"
        Me.cmdNewReturningButton.UseVisualStyleBackColor = False
        '
        'cmdEditReturningButton
        '
        Me.cmdEditReturningButton.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.cmdEditReturningButton.BackColor = System.Drawing.Color.FromArgb(CType(CType(8, Byte), Integer), CType(CType(65, Byte), Integer), CType(CType(120, Byte), Integer))
        Me.cmdEditReturningButton.Enabled = False
        Me.cmdEditReturningButton.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.cmdEditReturningButton.FlatAppearance.BorderSize = 0
        Me.cmdEditReturningButton.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdEditReturningButton.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdEditReturningButton.ForeColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.cmdEditReturningButton.Location = New System.Drawing.Point(125, 127)
        Me.cmdEditReturningButton.Name = "cmdEditReturningButton"
        Me.cmdEditReturningButton.Size = New System.Drawing.Size(52, 20)
        Me.cmdEditReturningButton.TabIndex = 2
        Me.cmdEditReturningButton.Text = "Edit"
        Me.cmdEditReturningButton.UseVisualStyleBackColor = False
        '
        'lstReturningButtons
        '
        Me.lstReturningButtons.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lstReturningButtons.HideSelection = False
        Me.lstReturningButtons.Location = New System.Drawing.Point(46, 6)
        Me.lstReturningButtons.Name = "lstReturningButtons"
        Me.lstReturningButtons.OwnerDraw = True
        Me.lstReturningButtons.Size = New System.Drawing.Size(369, 179)
        Me.lstReturningButtons.TabIndex = 0
        Me.lstReturningButtons.UseCompatibleStateImageBehavior = False
        '
        'tabDoorControl
        '
        Me.tabDoorControl.BackColor = System.Drawing.Color.White
        Me.tabDoorControl.Controls.Add(Me.TabsDoorControl)
        Me.tabDoorControl.Location = New System.Drawing.Point(4, 21)
        Me.tabDoorControl.Name = "tabDoorControl"
        Me.tabDoorControl.Size = New System.Drawing.Size(192, 75)
        Me.tabDoorControl.TabIndex = 11
        Me.tabDoorControl.Text = "Door Control"
        '
        'TabsDoorControl
        '
        Me.TabsDoorControl.Controls.Add(Me.TabPageDCGeneral)
        Me.TabsDoorControl.Controls.Add(Me.TabPage2)
        Me.TabsDoorControl.Controls.Add(Me.TabPage3)
        Me.TabsDoorControl.Controls.Add(Me.TabPage4)
        Me.TabsDoorControl.Controls.Add(Me.TabPage5)
        Me.TabsDoorControl.Location = New System.Drawing.Point(6, 6)
        Me.TabsDoorControl.Name = "TabsDoorControl"
        Me.TabsDoorControl.SelectedIndex = 0
        Me.TabsDoorControl.Size = New System.Drawing.Size(436, 202)
        Me.TabsDoorControl.TabIndex = 0
        '
        'TabPageDCGeneral
        '
        Me.TabPageDCGeneral.BackColor = System.Drawing.Color.White
        Me.TabPageDCGeneral.Controls.Add(Me.lblPoEReq)
        Me.TabPageDCGeneral.Controls.Add(Me.btn_RelayDeviceMgr)
        Me.TabPageDCGeneral.Controls.Add(Me.chkDoorKeypadControl)
        Me.TabPageDCGeneral.Controls.Add(Me.chk_UsingPeripheralModule)
        Me.TabPageDCGeneral.Controls.Add(Me.chkDoorOpenBeep)
        Me.TabPageDCGeneral.Controls.Add(Me.chkDoorControl)
        Me.TabPageDCGeneral.Location = New System.Drawing.Point(4, 21)
        Me.TabPageDCGeneral.Name = "TabPageDCGeneral"
        Me.TabPageDCGeneral.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPageDCGeneral.Size = New System.Drawing.Size(428, 177)
        Me.TabPageDCGeneral.TabIndex = 0
        Me.TabPageDCGeneral.Text = "Global Settings"
        '
        'lblPoEReq
        '
        Me.lblPoEReq.AutoSize = True
        Me.lblPoEReq.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPoEReq.Location = New System.Drawing.Point(17, 66)
        Me.lblPoEReq.Name = "lblPoEReq"
        Me.lblPoEReq.Size = New System.Drawing.Size(249, 13)
        Me.lblPoEReq.TabIndex = 30
        Me.lblPoEReq.Text = "(PoE Relay or Access Integration required)"
        '
        'btn_RelayDeviceMgr
        '
        Me.btn_RelayDeviceMgr.BackColor = System.Drawing.Color.FromArgb(CType(CType(8, Byte), Integer), CType(CType(65, Byte), Integer), CType(CType(120, Byte), Integer))
        Me.btn_RelayDeviceMgr.Enabled = False
        Me.btn_RelayDeviceMgr.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.btn_RelayDeviceMgr.FlatAppearance.BorderSize = 0
        Me.btn_RelayDeviceMgr.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btn_RelayDeviceMgr.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_RelayDeviceMgr.ForeColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.btn_RelayDeviceMgr.Location = New System.Drawing.Point(164, 86)
        Me.btn_RelayDeviceMgr.MaximumSize = New System.Drawing.Size(88, 20)
        Me.btn_RelayDeviceMgr.MinimumSize = New System.Drawing.Size(88, 20)
        Me.btn_RelayDeviceMgr.Name = "btn_RelayDeviceMgr"
        Me.btn_RelayDeviceMgr.Size = New System.Drawing.Size(88, 20)
        Me.btn_RelayDeviceMgr.TabIndex = 29
        Me.btn_RelayDeviceMgr.Text = "&Relay Device Manager"
        Me.btn_RelayDeviceMgr.UseVisualStyleBackColor = False
        '
        'chkDoorKeypadControl
        '
        Me.chkDoorKeypadControl.AutoSize = True
        Me.chkDoorKeypadControl.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.chkDoorKeypadControl.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.chkDoorKeypadControl.Checked = False
        Me.chkDoorKeypadControl.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkDoorKeypadControl.Location = New System.Drawing.Point(237, 49)
        Me.chkDoorKeypadControl.Margin = New System.Windows.Forms.Padding(0)
        Me.chkDoorKeypadControl.MaximumSize = New System.Drawing.Size(200, 24)
        Me.chkDoorKeypadControl.MinimumSize = New System.Drawing.Size(96, 12)
        Me.chkDoorKeypadControl.Name = "chkDoorKeypadControl"
        Me.chkDoorKeypadControl.Size = New System.Drawing.Size(174, 15)
        Me.chkDoorKeypadControl.TabIndex = 22
        Me.chkDoorKeypadControl.Text = "Enable keypad control"
        '
        'chk_UsingPeripheralModule
        '
        Me.chk_UsingPeripheralModule.AutoSize = True
        Me.chk_UsingPeripheralModule.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.chk_UsingPeripheralModule.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.chk_UsingPeripheralModule.Checked = False
        Me.chk_UsingPeripheralModule.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chk_UsingPeripheralModule.Location = New System.Drawing.Point(17, 49)
        Me.chk_UsingPeripheralModule.Margin = New System.Windows.Forms.Padding(0)
        Me.chk_UsingPeripheralModule.MaximumSize = New System.Drawing.Size(220, 24)
        Me.chk_UsingPeripheralModule.MinimumSize = New System.Drawing.Size(96, 12)
        Me.chk_UsingPeripheralModule.Name = "chk_UsingPeripheralModule"
        Me.chk_UsingPeripheralModule.Size = New System.Drawing.Size(150, 15)
        Me.chk_UsingPeripheralModule.TabIndex = 28
        Me.chk_UsingPeripheralModule.Text = "Use Access Rules"
        '
        'chkDoorOpenBeep
        '
        Me.chkDoorOpenBeep.AutoSize = True
        Me.chkDoorOpenBeep.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.chkDoorOpenBeep.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.chkDoorOpenBeep.Checked = False
        Me.chkDoorOpenBeep.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkDoorOpenBeep.Location = New System.Drawing.Point(237, 33)
        Me.chkDoorOpenBeep.Margin = New System.Windows.Forms.Padding(0)
        Me.chkDoorOpenBeep.MaximumSize = New System.Drawing.Size(200, 24)
        Me.chkDoorOpenBeep.MinimumSize = New System.Drawing.Size(96, 12)
        Me.chkDoorOpenBeep.Name = "chkDoorOpenBeep"
        Me.chkDoorOpenBeep.Size = New System.Drawing.Size(109, 15)
        Me.chkDoorOpenBeep.TabIndex = 21
        Me.chkDoorOpenBeep.Text = "Open beep"
        '
        'chkDoorControl
        '
        Me.chkDoorControl.AutoSize = True
        Me.chkDoorControl.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.chkDoorControl.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.chkDoorControl.Checked = False
        Me.chkDoorControl.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkDoorControl.Location = New System.Drawing.Point(17, 33)
        Me.chkDoorControl.Margin = New System.Windows.Forms.Padding(0)
        Me.chkDoorControl.MaximumSize = New System.Drawing.Size(200, 24)
        Me.chkDoorControl.MinimumSize = New System.Drawing.Size(96, 12)
        Me.chkDoorControl.Name = "chkDoorControl"
        Me.chkDoorControl.Size = New System.Drawing.Size(117, 15)
        Me.chkDoorControl.TabIndex = 20
        Me.chkDoorControl.Text = "Door control"
        '
        'TabPage2
        '
        Me.TabPage2.BackColor = System.Drawing.Color.White
        Me.TabPage2.Controls.Add(Me.lblActivateDoorControlA)
        Me.TabPage2.Controls.Add(Me.txtDoorOpenTime)
        Me.TabPage2.Controls.Add(Me.lblSecA)
        Me.TabPage2.Controls.Add(Me.lblSec1)
        Me.TabPage2.Controls.Add(Me.lblOpenTimeA)
        Me.TabPage2.Controls.Add(Me.lblAIOpenTime)
        Me.TabPage2.Controls.Add(Me.txtIntegrationDoor)
        Me.TabPage2.Controls.Add(Me.lblAccessIntegrationA)
        Me.TabPage2.Controls.Add(Me.lblIntegrationDoor)
        Me.TabPage2.Controls.Add(Me.cbAccessIntegration)
        Me.TabPage2.Controls.Add(Me.txtIntegrationDoorOpenTime)
        Me.TabPage2.Controls.Add(Me.lblNewStatusA)
        Me.TabPage2.Controls.Add(Me.cbDoorControlStatusNew)
        Me.TabPage2.Controls.Add(Me.chkDoorControlForVisitorFail)
        Me.TabPage2.Controls.Add(Me.chkDoorControlForStaffFail)
        Me.TabPage2.Controls.Add(Me.chkDoorControlAfterStaffLogin)
        Me.TabPage2.Controls.Add(Me.lblLimitCommA)
        Me.TabPage2.Controls.Add(Me.cmbLimitCommA)
        Me.TabPage2.Controls.Add(Me.chkDoorControlForSignOut)
        Me.TabPage2.Controls.Add(Me.chkDoorControlAfterGuestLogin)
        Me.TabPage2.Controls.Add(Me.chkDoorControlAllowPreRegVisitors)
        Me.TabPage2.Controls.Add(Me.lblRelayDeviceA)
        Me.TabPage2.Controls.Add(Me.numRelayPort)
        Me.TabPage2.Controls.Add(Me.lblRelayPort)
        Me.TabPage2.Controls.Add(Me.cbRelayDevice)
        Me.TabPage2.Controls.Add(Me.lblStatusA)
        Me.TabPage2.Controls.Add(Me.cbDoorControlStatus)
        Me.TabPage2.Controls.Add(Me.lblGroupA)
        Me.TabPage2.Controls.Add(Me.cmbGroups)
        Me.TabPage2.Controls.Add(Me.lblLimitAccessA)
        Me.TabPage2.Controls.Add(Me.accessRulePanelA)
        Me.TabPage2.Location = New System.Drawing.Point(4, 22)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Padding = New System.Windows.Forms.Padding(3, 3, 1, 3)
        Me.TabPage2.Size = New System.Drawing.Size(428, 176)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "Access Rule A"
        '
        'lblActivateDoorControlA
        '
        Me.lblActivateDoorControlA.AutoSize = True
        Me.lblActivateDoorControlA.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblActivateDoorControlA.Location = New System.Drawing.Point(221, 26)
        Me.lblActivateDoorControlA.Name = "lblActivateDoorControlA"
        Me.lblActivateDoorControlA.Size = New System.Drawing.Size(156, 13)
        Me.lblActivateDoorControlA.TabIndex = 92
        Me.lblActivateDoorControlA.Text = "Activate door control after"
        '
        'txtDoorOpenTime
        '
        Me.txtDoorOpenTime.BackColor = System.Drawing.SystemColors.Window
        Me.txtDoorOpenTime.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtDoorOpenTime.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDoorOpenTime.Location = New System.Drawing.Point(116, 53)
        Me.txtDoorOpenTime.Name = "txtDoorOpenTime"
        Me.txtDoorOpenTime.Size = New System.Drawing.Size(31, 20)
        Me.txtDoorOpenTime.TabIndex = 40
        Me.txtDoorOpenTime.Text = "10"
        '
        'lblSecA
        '
        Me.lblSecA.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSecA.Location = New System.Drawing.Point(147, 53)
        Me.lblSecA.Name = "lblSecA"
        Me.lblSecA.Size = New System.Drawing.Size(30, 10)
        Me.lblSecA.TabIndex = 43
        Me.lblSecA.Text = "sec"
        '
        'lblSec1
        '
        Me.lblSec1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSec1.Location = New System.Drawing.Point(147, 85)
        Me.lblSec1.Name = "lblSec1"
        Me.lblSec1.Size = New System.Drawing.Size(30, 10)
        Me.lblSec1.TabIndex = 64
        Me.lblSec1.Text = "sec"
        '
        'lblOpenTimeA
        '
        Me.lblOpenTimeA.AutoSize = True
        Me.lblOpenTimeA.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblOpenTimeA.Location = New System.Drawing.Point(10, 53)
        Me.lblOpenTimeA.MaximumSize = New System.Drawing.Size(103, 14)
        Me.lblOpenTimeA.MinimumSize = New System.Drawing.Size(103, 14)
        Me.lblOpenTimeA.Name = "lblOpenTimeA"
        Me.lblOpenTimeA.Size = New System.Drawing.Size(103, 14)
        Me.lblOpenTimeA.TabIndex = 42
        Me.lblOpenTimeA.Text = "Open time"
        Me.lblOpenTimeA.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblAIOpenTime
        '
        Me.lblAIOpenTime.AutoSize = True
        Me.lblAIOpenTime.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAIOpenTime.Location = New System.Drawing.Point(10, 85)
        Me.lblAIOpenTime.MaximumSize = New System.Drawing.Size(103, 14)
        Me.lblAIOpenTime.MinimumSize = New System.Drawing.Size(103, 14)
        Me.lblAIOpenTime.Name = "lblAIOpenTime"
        Me.lblAIOpenTime.Size = New System.Drawing.Size(103, 14)
        Me.lblAIOpenTime.TabIndex = 63
        Me.lblAIOpenTime.Text = "Open time"
        Me.lblAIOpenTime.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'txtIntegrationDoor
        '
        Me.txtIntegrationDoor.BackColor = System.Drawing.SystemColors.Window
        Me.txtIntegrationDoor.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtIntegrationDoor.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtIntegrationDoor.Location = New System.Drawing.Point(116, 69)
        Me.txtIntegrationDoor.Name = "txtIntegrationDoor"
        Me.txtIntegrationDoor.Size = New System.Drawing.Size(95, 20)
        Me.txtIntegrationDoor.TabIndex = 91
        '
        'lblAccessIntegrationA
        '
        Me.lblAccessIntegrationA.AutoSize = True
        Me.lblAccessIntegrationA.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAccessIntegrationA.Location = New System.Drawing.Point(10, 37)
        Me.lblAccessIntegrationA.MaximumSize = New System.Drawing.Size(103, 14)
        Me.lblAccessIntegrationA.MinimumSize = New System.Drawing.Size(103, 14)
        Me.lblAccessIntegrationA.Name = "lblAccessIntegrationA"
        Me.lblAccessIntegrationA.Size = New System.Drawing.Size(103, 14)
        Me.lblAccessIntegrationA.TabIndex = 68
        Me.lblAccessIntegrationA.Text = "Access Integration"
        Me.lblAccessIntegrationA.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblIntegrationDoor
        '
        Me.lblIntegrationDoor.AutoSize = True
        Me.lblIntegrationDoor.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblIntegrationDoor.Location = New System.Drawing.Point(10, 69)
        Me.lblIntegrationDoor.MaximumSize = New System.Drawing.Size(103, 14)
        Me.lblIntegrationDoor.MinimumSize = New System.Drawing.Size(103, 14)
        Me.lblIntegrationDoor.Name = "lblIntegrationDoor"
        Me.lblIntegrationDoor.Size = New System.Drawing.Size(103, 14)
        Me.lblIntegrationDoor.TabIndex = 66
        Me.lblIntegrationDoor.Text = "Integration door"
        Me.lblIntegrationDoor.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'cbAccessIntegration
        '
        Me.cbAccessIntegration.DisplayMember = "IntegrationName"
        Me.cbAccessIntegration.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbAccessIntegration.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbAccessIntegration.FormattingEnabled = True
        Me.cbAccessIntegration.Location = New System.Drawing.Point(116, 37)
        Me.cbAccessIntegration.MaxDropDownItems = 100
        Me.cbAccessIntegration.Name = "cbAccessIntegration"
        Me.cbAccessIntegration.Size = New System.Drawing.Size(95, 21)
        Me.cbAccessIntegration.TabIndex = 65
        Me.cbAccessIntegration.ValueMember = "IntegrationID"
        '
        'txtIntegrationDoorOpenTime
        '
        Me.txtIntegrationDoorOpenTime.BackColor = System.Drawing.SystemColors.Window
        Me.txtIntegrationDoorOpenTime.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtIntegrationDoorOpenTime.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtIntegrationDoorOpenTime.Location = New System.Drawing.Point(116, 85)
        Me.txtIntegrationDoorOpenTime.Name = "txtIntegrationDoorOpenTime"
        Me.txtIntegrationDoorOpenTime.Size = New System.Drawing.Size(31, 20)
        Me.txtIntegrationDoorOpenTime.TabIndex = 62
        Me.txtIntegrationDoorOpenTime.Text = "10"
        '
        'lblNewStatusA
        '
        Me.lblNewStatusA.AutoSize = True
        Me.lblNewStatusA.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNewStatusA.Location = New System.Drawing.Point(10, 147)
        Me.lblNewStatusA.MaximumSize = New System.Drawing.Size(103, 14)
        Me.lblNewStatusA.MinimumSize = New System.Drawing.Size(103, 14)
        Me.lblNewStatusA.Name = "lblNewStatusA"
        Me.lblNewStatusA.Size = New System.Drawing.Size(103, 14)
        Me.lblNewStatusA.TabIndex = 61
        Me.lblNewStatusA.Text = "New Status"
        Me.lblNewStatusA.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'cbDoorControlStatusNew
        '
        Me.cbDoorControlStatusNew.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbDoorControlStatusNew.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbDoorControlStatusNew.FormattingEnabled = True
        Me.cbDoorControlStatusNew.Location = New System.Drawing.Point(116, 147)
        Me.cbDoorControlStatusNew.Name = "cbDoorControlStatusNew"
        Me.cbDoorControlStatusNew.Size = New System.Drawing.Size(95, 21)
        Me.cbDoorControlStatusNew.TabIndex = 60
        '
        'chkDoorControlForVisitorFail
        '
        Me.chkDoorControlForVisitorFail.AutoSize = True
        Me.chkDoorControlForVisitorFail.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.chkDoorControlForVisitorFail.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.chkDoorControlForVisitorFail.Checked = False
        Me.chkDoorControlForVisitorFail.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkDoorControlForVisitorFail.Location = New System.Drawing.Point(226, 113)
        Me.chkDoorControlForVisitorFail.Margin = New System.Windows.Forms.Padding(0)
        Me.chkDoorControlForVisitorFail.MaximumSize = New System.Drawing.Size(300, 24)
        Me.chkDoorControlForVisitorFail.MinimumSize = New System.Drawing.Size(96, 12)
        Me.chkDoorControlForVisitorFail.Name = "chkDoorControlForVisitorFail"
        Me.chkDoorControlForVisitorFail.Size = New System.Drawing.Size(183, 15)
        Me.chkDoorControlForVisitorFail.TabIndex = 59
        Me.chkDoorControlForVisitorFail.Text = "Canceled Visitor Sign-In"
        '
        'chkDoorControlForStaffFail
        '
        Me.chkDoorControlForStaffFail.AutoSize = True
        Me.chkDoorControlForStaffFail.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.chkDoorControlForStaffFail.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.chkDoorControlForStaffFail.Checked = False
        Me.chkDoorControlForStaffFail.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkDoorControlForStaffFail.Location = New System.Drawing.Point(226, 129)
        Me.chkDoorControlForStaffFail.Margin = New System.Windows.Forms.Padding(0)
        Me.chkDoorControlForStaffFail.MaximumSize = New System.Drawing.Size(300, 24)
        Me.chkDoorControlForStaffFail.MinimumSize = New System.Drawing.Size(96, 12)
        Me.chkDoorControlForStaffFail.Name = "chkDoorControlForStaffFail"
        Me.chkDoorControlForStaffFail.Size = New System.Drawing.Size(175, 15)
        Me.chkDoorControlForStaffFail.TabIndex = 58
        Me.chkDoorControlForStaffFail.Text = "Canceled Staff Sign-In"
        '
        'chkDoorControlAfterStaffLogin
        '
        Me.chkDoorControlAfterStaffLogin.AutoSize = True
        Me.chkDoorControlAfterStaffLogin.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.chkDoorControlAfterStaffLogin.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.chkDoorControlAfterStaffLogin.Checked = False
        Me.chkDoorControlAfterStaffLogin.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkDoorControlAfterStaffLogin.Location = New System.Drawing.Point(226, 97)
        Me.chkDoorControlAfterStaffLogin.Margin = New System.Windows.Forms.Padding(0)
        Me.chkDoorControlAfterStaffLogin.MaximumSize = New System.Drawing.Size(300, 24)
        Me.chkDoorControlAfterStaffLogin.MinimumSize = New System.Drawing.Size(96, 12)
        Me.chkDoorControlAfterStaffLogin.Name = "chkDoorControlAfterStaffLogin"
        Me.chkDoorControlAfterStaffLogin.Size = New System.Drawing.Size(184, 15)
        Me.chkDoorControlAfterStaffLogin.TabIndex = 57
        Me.chkDoorControlAfterStaffLogin.Text = "Successful Staff Sign-In"
        '
        'lblLimitCommA
        '
        Me.lblLimitCommA.AutoSize = True
        Me.lblLimitCommA.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLimitCommA.Location = New System.Drawing.Point(10, 163)
        Me.lblLimitCommA.MaximumSize = New System.Drawing.Size(103, 14)
        Me.lblLimitCommA.MinimumSize = New System.Drawing.Size(103, 14)
        Me.lblLimitCommA.Name = "lblLimitCommA"
        Me.lblLimitCommA.Size = New System.Drawing.Size(103, 14)
        Me.lblLimitCommA.TabIndex = 55
        Me.lblLimitCommA.Text = "One Comm"
        Me.lblLimitCommA.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'cmbLimitCommA
        '
        Me.cmbLimitCommA.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbLimitCommA.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbLimitCommA.FormattingEnabled = True
        Me.cmbLimitCommA.Items.AddRange(New Object() {"[DO NOT LIMIT]", "Comm A", "Comm B", "Comm C", "Comm D"})
        Me.cmbLimitCommA.Location = New System.Drawing.Point(116, 163)
        Me.cmbLimitCommA.Name = "cmbLimitCommA"
        Me.cmbLimitCommA.Size = New System.Drawing.Size(95, 21)
        Me.cmbLimitCommA.TabIndex = 56
        '
        'chkDoorControlForSignOut
        '
        Me.chkDoorControlForSignOut.AutoSize = True
        Me.chkDoorControlForSignOut.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.chkDoorControlForSignOut.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.chkDoorControlForSignOut.Checked = False
        Me.chkDoorControlForSignOut.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkDoorControlForSignOut.Location = New System.Drawing.Point(226, 81)
        Me.chkDoorControlForSignOut.Margin = New System.Windows.Forms.Padding(0)
        Me.chkDoorControlForSignOut.MaximumSize = New System.Drawing.Size(300, 24)
        Me.chkDoorControlForSignOut.MinimumSize = New System.Drawing.Size(96, 12)
        Me.chkDoorControlForSignOut.Name = "chkDoorControlForSignOut"
        Me.chkDoorControlForSignOut.Size = New System.Drawing.Size(141, 15)
        Me.chkDoorControlForSignOut.TabIndex = 54
        Me.chkDoorControlForSignOut.Text = "Visitor Signs Out"
        '
        'chkDoorControlAfterGuestLogin
        '
        Me.chkDoorControlAfterGuestLogin.AutoSize = True
        Me.chkDoorControlAfterGuestLogin.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.chkDoorControlAfterGuestLogin.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.chkDoorControlAfterGuestLogin.Checked = False
        Me.chkDoorControlAfterGuestLogin.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkDoorControlAfterGuestLogin.Location = New System.Drawing.Point(226, 49)
        Me.chkDoorControlAfterGuestLogin.Margin = New System.Windows.Forms.Padding(0)
        Me.chkDoorControlAfterGuestLogin.MaximumSize = New System.Drawing.Size(300, 24)
        Me.chkDoorControlAfterGuestLogin.MinimumSize = New System.Drawing.Size(96, 12)
        Me.chkDoorControlAfterGuestLogin.Name = "chkDoorControlAfterGuestLogin"
        Me.chkDoorControlAfterGuestLogin.Size = New System.Drawing.Size(192, 15)
        Me.chkDoorControlAfterGuestLogin.TabIndex = 52
        Me.chkDoorControlAfterGuestLogin.Text = "Successful Visitor Sign-In"
        '
        'chkDoorControlAllowPreRegVisitors
        '
        Me.chkDoorControlAllowPreRegVisitors.AutoSize = True
        Me.chkDoorControlAllowPreRegVisitors.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.chkDoorControlAllowPreRegVisitors.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.chkDoorControlAllowPreRegVisitors.Checked = False
        Me.chkDoorControlAllowPreRegVisitors.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkDoorControlAllowPreRegVisitors.Location = New System.Drawing.Point(247, 65)
        Me.chkDoorControlAllowPreRegVisitors.Margin = New System.Windows.Forms.Padding(0)
        Me.chkDoorControlAllowPreRegVisitors.MaximumSize = New System.Drawing.Size(300, 24)
        Me.chkDoorControlAllowPreRegVisitors.MinimumSize = New System.Drawing.Size(96, 12)
        Me.chkDoorControlAllowPreRegVisitors.Name = "chkDoorControlAllowPreRegVisitors"
        Me.chkDoorControlAllowPreRegVisitors.Size = New System.Drawing.Size(205, 15)
        Me.chkDoorControlAllowPreRegVisitors.TabIndex = 46
        Me.chkDoorControlAllowPreRegVisitors.Text = "Only Pre-Registered Visitors"
        '
        'lblRelayDeviceA
        '
        Me.lblRelayDeviceA.AutoSize = True
        Me.lblRelayDeviceA.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblRelayDeviceA.Location = New System.Drawing.Point(1, 6)
        Me.lblRelayDeviceA.MaximumSize = New System.Drawing.Size(112, 14)
        Me.lblRelayDeviceA.MinimumSize = New System.Drawing.Size(112, 14)
        Me.lblRelayDeviceA.Name = "lblRelayDeviceA"
        Me.lblRelayDeviceA.Size = New System.Drawing.Size(112, 14)
        Me.lblRelayDeviceA.TabIndex = 53
        Me.lblRelayDeviceA.Text = "Active relay device"
        Me.lblRelayDeviceA.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'numRelayPort
        '
        Me.numRelayPort.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.numRelayPort.Location = New System.Drawing.Point(116, 19)
        Me.numRelayPort.Name = "numRelayPort"
        Me.numRelayPort.Size = New System.Drawing.Size(45, 20)
        Me.numRelayPort.TabIndex = 50
        Me.numRelayPort.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'lblRelayPort
        '
        Me.lblRelayPort.AutoSize = True
        Me.lblRelayPort.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblRelayPort.Location = New System.Drawing.Point(10, 21)
        Me.lblRelayPort.MaximumSize = New System.Drawing.Size(103, 14)
        Me.lblRelayPort.MinimumSize = New System.Drawing.Size(103, 14)
        Me.lblRelayPort.Name = "lblRelayPort"
        Me.lblRelayPort.Size = New System.Drawing.Size(103, 14)
        Me.lblRelayPort.TabIndex = 47
        Me.lblRelayPort.Text = "Relay port"
        Me.lblRelayPort.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'cbRelayDevice
        '
        Me.cbRelayDevice.DisplayMember = "IOTDeviceName"
        Me.cbRelayDevice.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbRelayDevice.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbRelayDevice.FormattingEnabled = True
        Me.cbRelayDevice.Location = New System.Drawing.Point(116, 5)
        Me.cbRelayDevice.Name = "cbRelayDevice"
        Me.cbRelayDevice.Size = New System.Drawing.Size(95, 21)
        Me.cbRelayDevice.TabIndex = 45
        Me.cbRelayDevice.ValueMember = "IOTDeviceSys"
        '
        'lblStatusA
        '
        Me.lblStatusA.AutoSize = True
        Me.lblStatusA.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblStatusA.Location = New System.Drawing.Point(10, 132)
        Me.lblStatusA.MaximumSize = New System.Drawing.Size(103, 14)
        Me.lblStatusA.MinimumSize = New System.Drawing.Size(103, 14)
        Me.lblStatusA.Name = "lblStatusA"
        Me.lblStatusA.Size = New System.Drawing.Size(103, 14)
        Me.lblStatusA.TabIndex = 51
        Me.lblStatusA.Text = "Old Status"
        Me.lblStatusA.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'cbDoorControlStatus
        '
        Me.cbDoorControlStatus.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbDoorControlStatus.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbDoorControlStatus.FormattingEnabled = True
        Me.cbDoorControlStatus.Location = New System.Drawing.Point(116, 131)
        Me.cbDoorControlStatus.Name = "cbDoorControlStatus"
        Me.cbDoorControlStatus.Size = New System.Drawing.Size(95, 21)
        Me.cbDoorControlStatus.TabIndex = 49
        '
        'lblGroupA
        '
        Me.lblGroupA.AutoSize = True
        Me.lblGroupA.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblGroupA.Location = New System.Drawing.Point(10, 115)
        Me.lblGroupA.MaximumSize = New System.Drawing.Size(103, 14)
        Me.lblGroupA.MinimumSize = New System.Drawing.Size(103, 14)
        Me.lblGroupA.Name = "lblGroupA"
        Me.lblGroupA.Size = New System.Drawing.Size(103, 14)
        Me.lblGroupA.TabIndex = 48
        Me.lblGroupA.Text = "One Group"
        Me.lblGroupA.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'cmbGroups
        '
        Me.cmbGroups.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbGroups.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbGroups.FormattingEnabled = True
        Me.cmbGroups.Location = New System.Drawing.Point(116, 115)
        Me.cmbGroups.Name = "cmbGroups"
        Me.cmbGroups.Size = New System.Drawing.Size(95, 21)
        Me.cmbGroups.TabIndex = 41
        '
        'lblLimitAccessA
        '
        Me.lblLimitAccessA.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLimitAccessA.Location = New System.Drawing.Point(10, 102)
        Me.lblLimitAccessA.Name = "lblLimitAccessA"
        Me.lblLimitAccessA.Size = New System.Drawing.Size(103, 14)
        Me.lblLimitAccessA.TabIndex = 44
        Me.lblLimitAccessA.Text = "Limit access to"
        Me.lblLimitAccessA.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'accessRulePanelA
        '
        Me.accessRulePanelA.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.accessRulePanelA.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.accessRulePanelA.Location = New System.Drawing.Point(221, 42)
        Me.accessRulePanelA.Name = "accessRulePanelA"
        Me.accessRulePanelA.Size = New System.Drawing.Size(204, 108)
        Me.accessRulePanelA.TabIndex = 93
        '
        'TabPage3
        '
        Me.TabPage3.BackColor = System.Drawing.Color.White
        Me.TabPage3.Controls.Add(Me.lblActivateDoorControlB)
        Me.TabPage3.Controls.Add(Me.lblSecB)
        Me.TabPage3.Controls.Add(Me.txtDoorOpenTime2)
        Me.TabPage3.Controls.Add(Me.lblAccessIntegrationB)
        Me.TabPage3.Controls.Add(Me.lblIntegrationDoor2)
        Me.TabPage3.Controls.Add(Me.cbAccessIntegration2)
        Me.TabPage3.Controls.Add(Me.lblAIOpenTime2)
        Me.TabPage3.Controls.Add(Me.lblSec2)
        Me.TabPage3.Controls.Add(Me.txtIntegrationDoorOpenTime2)
        Me.TabPage3.Controls.Add(Me.lblNewStatusB)
        Me.TabPage3.Controls.Add(Me.cbDoorControlStatusNew2)
        Me.TabPage3.Controls.Add(Me.chkDoorControlForVisitorFail2)
        Me.TabPage3.Controls.Add(Me.chkDoorControlForStaffFail2)
        Me.TabPage3.Controls.Add(Me.chkDoorControlAfterStaffLogin2)
        Me.TabPage3.Controls.Add(Me.lblLimitCommB)
        Me.TabPage3.Controls.Add(Me.cmbLimitCommB)
        Me.TabPage3.Controls.Add(Me.chkDoorControlForSignOut2)
        Me.TabPage3.Controls.Add(Me.chkDoorControlAfterGuestLogin2)
        Me.TabPage3.Controls.Add(Me.chkDoorControlAllowPreRegVisitors2)
        Me.TabPage3.Controls.Add(Me.lblRelayDeviceB)
        Me.TabPage3.Controls.Add(Me.numRelayPort2)
        Me.TabPage3.Controls.Add(Me.lblRelayPortB)
        Me.TabPage3.Controls.Add(Me.cbRelayDevice2)
        Me.TabPage3.Controls.Add(Me.lblLimitStatusB)
        Me.TabPage3.Controls.Add(Me.cbDoorControlStatus2)
        Me.TabPage3.Controls.Add(Me.lblOpenTimeB)
        Me.TabPage3.Controls.Add(Me.lblLimitGroupB)
        Me.TabPage3.Controls.Add(Me.cmbGroups2)
        Me.TabPage3.Controls.Add(Me.lblLimitAccessB)
        Me.TabPage3.Controls.Add(Me.txtIntegrationDoor2)
        Me.TabPage3.Controls.Add(Me.accessRulePanelB)
        Me.TabPage3.Location = New System.Drawing.Point(4, 22)
        Me.TabPage3.Name = "TabPage3"
        Me.TabPage3.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage3.Size = New System.Drawing.Size(428, 176)
        Me.TabPage3.TabIndex = 2
        Me.TabPage3.Text = "Access Rule B"
        '
        'lblActivateDoorControlB
        '
        Me.lblActivateDoorControlB.AutoSize = True
        Me.lblActivateDoorControlB.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblActivateDoorControlB.Location = New System.Drawing.Point(221, 26)
        Me.lblActivateDoorControlB.Name = "lblActivateDoorControlB"
        Me.lblActivateDoorControlB.Size = New System.Drawing.Size(156, 13)
        Me.lblActivateDoorControlB.TabIndex = 92
        Me.lblActivateDoorControlB.Text = "Activate door control after"
        '
        'lblSecB
        '
        Me.lblSecB.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSecB.Location = New System.Drawing.Point(147, 53)
        Me.lblSecB.Name = "lblSecB"
        Me.lblSecB.Size = New System.Drawing.Size(30, 10)
        Me.lblSecB.TabIndex = 58
        Me.lblSecB.Text = "sec"
        '
        'txtDoorOpenTime2
        '
        Me.txtDoorOpenTime2.BackColor = System.Drawing.SystemColors.Window
        Me.txtDoorOpenTime2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtDoorOpenTime2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDoorOpenTime2.Location = New System.Drawing.Point(116, 53)
        Me.txtDoorOpenTime2.Name = "txtDoorOpenTime2"
        Me.txtDoorOpenTime2.Size = New System.Drawing.Size(31, 20)
        Me.txtDoorOpenTime2.TabIndex = 55
        Me.txtDoorOpenTime2.Text = "10"
        '
        'lblAccessIntegrationB
        '
        Me.lblAccessIntegrationB.AutoSize = True
        Me.lblAccessIntegrationB.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAccessIntegrationB.Location = New System.Drawing.Point(10, 37)
        Me.lblAccessIntegrationB.MaximumSize = New System.Drawing.Size(103, 14)
        Me.lblAccessIntegrationB.MinimumSize = New System.Drawing.Size(103, 14)
        Me.lblAccessIntegrationB.Name = "lblAccessIntegrationB"
        Me.lblAccessIntegrationB.Size = New System.Drawing.Size(103, 14)
        Me.lblAccessIntegrationB.TabIndex = 82
        Me.lblAccessIntegrationB.Text = "Access Integration"
        Me.lblAccessIntegrationB.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblIntegrationDoor2
        '
        Me.lblIntegrationDoor2.AutoSize = True
        Me.lblIntegrationDoor2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblIntegrationDoor2.Location = New System.Drawing.Point(10, 69)
        Me.lblIntegrationDoor2.MaximumSize = New System.Drawing.Size(103, 14)
        Me.lblIntegrationDoor2.MinimumSize = New System.Drawing.Size(103, 14)
        Me.lblIntegrationDoor2.Name = "lblIntegrationDoor2"
        Me.lblIntegrationDoor2.Size = New System.Drawing.Size(103, 14)
        Me.lblIntegrationDoor2.TabIndex = 81
        Me.lblIntegrationDoor2.Text = "Integration door"
        Me.lblIntegrationDoor2.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'cbAccessIntegration2
        '
        Me.cbAccessIntegration2.DisplayMember = "IntegrationName"
        Me.cbAccessIntegration2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbAccessIntegration2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbAccessIntegration2.FormattingEnabled = True
        Me.cbAccessIntegration2.Location = New System.Drawing.Point(116, 37)
        Me.cbAccessIntegration2.MaxDropDownItems = 100
        Me.cbAccessIntegration2.Name = "cbAccessIntegration2"
        Me.cbAccessIntegration2.Size = New System.Drawing.Size(95, 21)
        Me.cbAccessIntegration2.TabIndex = 80
        Me.cbAccessIntegration2.ValueMember = "IntegrationID"
        '
        'lblAIOpenTime2
        '
        Me.lblAIOpenTime2.AutoSize = True
        Me.lblAIOpenTime2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAIOpenTime2.Location = New System.Drawing.Point(10, 85)
        Me.lblAIOpenTime2.MaximumSize = New System.Drawing.Size(103, 14)
        Me.lblAIOpenTime2.MinimumSize = New System.Drawing.Size(103, 14)
        Me.lblAIOpenTime2.Name = "lblAIOpenTime2"
        Me.lblAIOpenTime2.Size = New System.Drawing.Size(103, 14)
        Me.lblAIOpenTime2.TabIndex = 78
        Me.lblAIOpenTime2.Text = "Open time"
        Me.lblAIOpenTime2.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblSec2
        '
        Me.lblSec2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSec2.Location = New System.Drawing.Point(147, 85)
        Me.lblSec2.Name = "lblSec2"
        Me.lblSec2.Size = New System.Drawing.Size(30, 10)
        Me.lblSec2.TabIndex = 79
        Me.lblSec2.Text = "sec"
        '
        'txtIntegrationDoorOpenTime2
        '
        Me.txtIntegrationDoorOpenTime2.BackColor = System.Drawing.SystemColors.Window
        Me.txtIntegrationDoorOpenTime2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtIntegrationDoorOpenTime2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtIntegrationDoorOpenTime2.Location = New System.Drawing.Point(116, 85)
        Me.txtIntegrationDoorOpenTime2.Name = "txtIntegrationDoorOpenTime2"
        Me.txtIntegrationDoorOpenTime2.Size = New System.Drawing.Size(31, 20)
        Me.txtIntegrationDoorOpenTime2.TabIndex = 77
        Me.txtIntegrationDoorOpenTime2.Text = "10"
        '
        'lblNewStatusB
        '
        Me.lblNewStatusB.AutoSize = True
        Me.lblNewStatusB.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNewStatusB.Location = New System.Drawing.Point(10, 147)
        Me.lblNewStatusB.MaximumSize = New System.Drawing.Size(103, 14)
        Me.lblNewStatusB.MinimumSize = New System.Drawing.Size(103, 14)
        Me.lblNewStatusB.Name = "lblNewStatusB"
        Me.lblNewStatusB.Size = New System.Drawing.Size(103, 14)
        Me.lblNewStatusB.TabIndex = 76
        Me.lblNewStatusB.Text = "New Status"
        Me.lblNewStatusB.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'cbDoorControlStatusNew2
        '
        Me.cbDoorControlStatusNew2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbDoorControlStatusNew2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbDoorControlStatusNew2.FormattingEnabled = True
        Me.cbDoorControlStatusNew2.Location = New System.Drawing.Point(116, 147)
        Me.cbDoorControlStatusNew2.Name = "cbDoorControlStatusNew2"
        Me.cbDoorControlStatusNew2.Size = New System.Drawing.Size(95, 21)
        Me.cbDoorControlStatusNew2.TabIndex = 75
        '
        'chkDoorControlForVisitorFail2
        '
        Me.chkDoorControlForVisitorFail2.AutoSize = True
        Me.chkDoorControlForVisitorFail2.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.chkDoorControlForVisitorFail2.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.chkDoorControlForVisitorFail2.Checked = False
        Me.chkDoorControlForVisitorFail2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkDoorControlForVisitorFail2.Location = New System.Drawing.Point(226, 113)
        Me.chkDoorControlForVisitorFail2.Margin = New System.Windows.Forms.Padding(0)
        Me.chkDoorControlForVisitorFail2.MaximumSize = New System.Drawing.Size(200, 24)
        Me.chkDoorControlForVisitorFail2.MinimumSize = New System.Drawing.Size(96, 12)
        Me.chkDoorControlForVisitorFail2.Name = "chkDoorControlForVisitorFail2"
        Me.chkDoorControlForVisitorFail2.Size = New System.Drawing.Size(183, 15)
        Me.chkDoorControlForVisitorFail2.TabIndex = 74
        Me.chkDoorControlForVisitorFail2.Text = "Canceled Visitor Sign-In"
        '
        'chkDoorControlForStaffFail2
        '
        Me.chkDoorControlForStaffFail2.AutoSize = True
        Me.chkDoorControlForStaffFail2.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.chkDoorControlForStaffFail2.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.chkDoorControlForStaffFail2.Checked = False
        Me.chkDoorControlForStaffFail2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkDoorControlForStaffFail2.Location = New System.Drawing.Point(226, 129)
        Me.chkDoorControlForStaffFail2.Margin = New System.Windows.Forms.Padding(0)
        Me.chkDoorControlForStaffFail2.MaximumSize = New System.Drawing.Size(200, 24)
        Me.chkDoorControlForStaffFail2.MinimumSize = New System.Drawing.Size(96, 12)
        Me.chkDoorControlForStaffFail2.Name = "chkDoorControlForStaffFail2"
        Me.chkDoorControlForStaffFail2.Size = New System.Drawing.Size(175, 15)
        Me.chkDoorControlForStaffFail2.TabIndex = 73
        Me.chkDoorControlForStaffFail2.Text = "Canceled Staff Sign-In"
        '
        'chkDoorControlAfterStaffLogin2
        '
        Me.chkDoorControlAfterStaffLogin2.AutoSize = True
        Me.chkDoorControlAfterStaffLogin2.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.chkDoorControlAfterStaffLogin2.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.chkDoorControlAfterStaffLogin2.Checked = False
        Me.chkDoorControlAfterStaffLogin2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkDoorControlAfterStaffLogin2.Location = New System.Drawing.Point(226, 97)
        Me.chkDoorControlAfterStaffLogin2.Margin = New System.Windows.Forms.Padding(0)
        Me.chkDoorControlAfterStaffLogin2.MaximumSize = New System.Drawing.Size(200, 24)
        Me.chkDoorControlAfterStaffLogin2.MinimumSize = New System.Drawing.Size(96, 12)
        Me.chkDoorControlAfterStaffLogin2.Name = "chkDoorControlAfterStaffLogin2"
        Me.chkDoorControlAfterStaffLogin2.Size = New System.Drawing.Size(184, 15)
        Me.chkDoorControlAfterStaffLogin2.TabIndex = 72
        Me.chkDoorControlAfterStaffLogin2.Text = "Successful Staff Sign-In"
        '
        'lblLimitCommB
        '
        Me.lblLimitCommB.AutoSize = True
        Me.lblLimitCommB.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLimitCommB.Location = New System.Drawing.Point(10, 163)
        Me.lblLimitCommB.MaximumSize = New System.Drawing.Size(103, 14)
        Me.lblLimitCommB.MinimumSize = New System.Drawing.Size(103, 14)
        Me.lblLimitCommB.Name = "lblLimitCommB"
        Me.lblLimitCommB.Size = New System.Drawing.Size(103, 14)
        Me.lblLimitCommB.TabIndex = 70
        Me.lblLimitCommB.Text = "One Comm"
        Me.lblLimitCommB.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'cmbLimitCommB
        '
        Me.cmbLimitCommB.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbLimitCommB.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbLimitCommB.FormattingEnabled = True
        Me.cmbLimitCommB.Items.AddRange(New Object() {"[DO NOT LIMIT]", "Comm A", "Comm B", "Comm C", "Comm D"})
        Me.cmbLimitCommB.Location = New System.Drawing.Point(116, 163)
        Me.cmbLimitCommB.Name = "cmbLimitCommB"
        Me.cmbLimitCommB.Size = New System.Drawing.Size(95, 21)
        Me.cmbLimitCommB.TabIndex = 71
        '
        'chkDoorControlForSignOut2
        '
        Me.chkDoorControlForSignOut2.AutoSize = True
        Me.chkDoorControlForSignOut2.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.chkDoorControlForSignOut2.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.chkDoorControlForSignOut2.Checked = False
        Me.chkDoorControlForSignOut2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkDoorControlForSignOut2.Location = New System.Drawing.Point(226, 81)
        Me.chkDoorControlForSignOut2.Margin = New System.Windows.Forms.Padding(0)
        Me.chkDoorControlForSignOut2.MaximumSize = New System.Drawing.Size(200, 24)
        Me.chkDoorControlForSignOut2.MinimumSize = New System.Drawing.Size(96, 12)
        Me.chkDoorControlForSignOut2.Name = "chkDoorControlForSignOut2"
        Me.chkDoorControlForSignOut2.Size = New System.Drawing.Size(141, 15)
        Me.chkDoorControlForSignOut2.TabIndex = 69
        Me.chkDoorControlForSignOut2.Text = "Visitor Signs Out"
        '
        'chkDoorControlAfterGuestLogin2
        '
        Me.chkDoorControlAfterGuestLogin2.AutoSize = True
        Me.chkDoorControlAfterGuestLogin2.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.chkDoorControlAfterGuestLogin2.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.chkDoorControlAfterGuestLogin2.Checked = False
        Me.chkDoorControlAfterGuestLogin2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkDoorControlAfterGuestLogin2.Location = New System.Drawing.Point(226, 49)
        Me.chkDoorControlAfterGuestLogin2.Margin = New System.Windows.Forms.Padding(0)
        Me.chkDoorControlAfterGuestLogin2.MaximumSize = New System.Drawing.Size(300, 24)
        Me.chkDoorControlAfterGuestLogin2.MinimumSize = New System.Drawing.Size(96, 12)
        Me.chkDoorControlAfterGuestLogin2.Name = "chkDoorControlAfterGuestLogin2"
        Me.chkDoorControlAfterGuestLogin2.Size = New System.Drawing.Size(192, 15)
        Me.chkDoorControlAfterGuestLogin2.TabIndex = 67
        Me.chkDoorControlAfterGuestLogin2.Text = "Successful Visitor Sign-In"
        '
        'chkDoorControlAllowPreRegVisitors2
        '
        Me.chkDoorControlAllowPreRegVisitors2.AutoSize = True
        Me.chkDoorControlAllowPreRegVisitors2.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.chkDoorControlAllowPreRegVisitors2.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.chkDoorControlAllowPreRegVisitors2.Checked = False
        Me.chkDoorControlAllowPreRegVisitors2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkDoorControlAllowPreRegVisitors2.Location = New System.Drawing.Point(247, 65)
        Me.chkDoorControlAllowPreRegVisitors2.Margin = New System.Windows.Forms.Padding(0)
        Me.chkDoorControlAllowPreRegVisitors2.MaximumSize = New System.Drawing.Size(200, 24)
        Me.chkDoorControlAllowPreRegVisitors2.MinimumSize = New System.Drawing.Size(96, 12)
        Me.chkDoorControlAllowPreRegVisitors2.Name = "chkDoorControlAllowPreRegVisitors2"
        Me.chkDoorControlAllowPreRegVisitors2.Size = New System.Drawing.Size(200, 15)
        Me.chkDoorControlAllowPreRegVisitors2.TabIndex = 61
        Me.chkDoorControlAllowPreRegVisitors2.Text = "Only Pre-Registered Visitors"
        '
        'lblRelayDeviceB
        '
        Me.lblRelayDeviceB.AutoSize = True
        Me.lblRelayDeviceB.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblRelayDeviceB.Location = New System.Drawing.Point(1, 6)
        Me.lblRelayDeviceB.MaximumSize = New System.Drawing.Size(112, 14)
        Me.lblRelayDeviceB.MinimumSize = New System.Drawing.Size(112, 14)
        Me.lblRelayDeviceB.Name = "lblRelayDeviceB"
        Me.lblRelayDeviceB.Size = New System.Drawing.Size(112, 14)
        Me.lblRelayDeviceB.TabIndex = 68
        Me.lblRelayDeviceB.Text = "Active relay device"
        Me.lblRelayDeviceB.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'numRelayPort2
        '
        Me.numRelayPort2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.numRelayPort2.Location = New System.Drawing.Point(116, 19)
        Me.numRelayPort2.Name = "numRelayPort2"
        Me.numRelayPort2.Size = New System.Drawing.Size(45, 20)
        Me.numRelayPort2.TabIndex = 65
        Me.numRelayPort2.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'lblRelayPortB
        '
        Me.lblRelayPortB.AutoSize = True
        Me.lblRelayPortB.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblRelayPortB.Location = New System.Drawing.Point(10, 21)
        Me.lblRelayPortB.MaximumSize = New System.Drawing.Size(103, 14)
        Me.lblRelayPortB.MinimumSize = New System.Drawing.Size(103, 14)
        Me.lblRelayPortB.Name = "lblRelayPortB"
        Me.lblRelayPortB.Size = New System.Drawing.Size(103, 14)
        Me.lblRelayPortB.TabIndex = 62
        Me.lblRelayPortB.Text = "Relay port"
        Me.lblRelayPortB.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'cbRelayDevice2
        '
        Me.cbRelayDevice2.DisplayMember = "IOTDeviceName"
        Me.cbRelayDevice2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbRelayDevice2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbRelayDevice2.FormattingEnabled = True
        Me.cbRelayDevice2.Location = New System.Drawing.Point(116, 5)
        Me.cbRelayDevice2.Name = "cbRelayDevice2"
        Me.cbRelayDevice2.Size = New System.Drawing.Size(95, 21)
        Me.cbRelayDevice2.TabIndex = 60
        Me.cbRelayDevice2.ValueMember = "IOTDeviceSys"
        '
        'lblLimitStatusB
        '
        Me.lblLimitStatusB.AutoSize = True
        Me.lblLimitStatusB.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLimitStatusB.Location = New System.Drawing.Point(10, 132)
        Me.lblLimitStatusB.MaximumSize = New System.Drawing.Size(103, 14)
        Me.lblLimitStatusB.MinimumSize = New System.Drawing.Size(103, 14)
        Me.lblLimitStatusB.Name = "lblLimitStatusB"
        Me.lblLimitStatusB.Size = New System.Drawing.Size(103, 14)
        Me.lblLimitStatusB.TabIndex = 66
        Me.lblLimitStatusB.Text = "Old Status"
        Me.lblLimitStatusB.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'cbDoorControlStatus2
        '
        Me.cbDoorControlStatus2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbDoorControlStatus2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbDoorControlStatus2.FormattingEnabled = True
        Me.cbDoorControlStatus2.Location = New System.Drawing.Point(116, 131)
        Me.cbDoorControlStatus2.Name = "cbDoorControlStatus2"
        Me.cbDoorControlStatus2.Size = New System.Drawing.Size(95, 21)
        Me.cbDoorControlStatus2.TabIndex = 64
        '
        'lblOpenTimeB
        '
        Me.lblOpenTimeB.AutoSize = True
        Me.lblOpenTimeB.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblOpenTimeB.Location = New System.Drawing.Point(10, 53)
        Me.lblOpenTimeB.MaximumSize = New System.Drawing.Size(103, 14)
        Me.lblOpenTimeB.MinimumSize = New System.Drawing.Size(103, 14)
        Me.lblOpenTimeB.Name = "lblOpenTimeB"
        Me.lblOpenTimeB.Size = New System.Drawing.Size(103, 14)
        Me.lblOpenTimeB.TabIndex = 57
        Me.lblOpenTimeB.Text = "Open time"
        Me.lblOpenTimeB.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblLimitGroupB
        '
        Me.lblLimitGroupB.AutoSize = True
    End Sub

End Class
