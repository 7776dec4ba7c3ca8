Partial Class frmAdmin
    Inherits ElreVex.frmBase
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponentPart9()
        Me.lblLimitGroupB.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLimitGroupB.Location = New System.Drawing.Point(10, 115)
        Me.lblLimitGroupB.MaximumSize = New System.Drawing.Size(103, 14)
        Me.lblLimitGroupB.MinimumSize = New System.Drawing.Size(103, 14)
        Me.lblLimitGroupB.Name = "lblLimitGroupB"
        Me.lblLimitGroupB.Size = New System.Drawing.Size(103, 14)
        Me.lblLimitGroupB.TabIndex = 63
        Me.lblLimitGroupB.Text = "One Group"
        Me.lblLimitGroupB.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'cmbGroups2
        '
        Me.cmbGroups2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbGroups2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbGroups2.FormattingEnabled = True
        Me.cmbGroups2.Location = New System.Drawing.Point(116, 115)
        Me.cmbGroups2.Name = "cmbGroups2"
        Me.cmbGroups2.Size = New System.Drawing.Size(95, 21)
        Me.cmbGroups2.TabIndex = 56
        '
        'lblLimitAccessB
        '
        Me.lblLimitAccessB.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLimitAccessB.Location = New System.Drawing.Point(10, 102)
        Me.lblLimitAccessB.MaximumSize = New System.Drawing.Size(103, 14)
        Me.lblLimitAccessB.MinimumSize = New System.Drawing.Size(103, 14)
        Me.lblLimitAccessB.Name = "lblLimitAccessB"
        Me.lblLimitAccessB.Size = New System.Drawing.Size(103, 14)
        Me.lblLimitAccessB.TabIndex = 59
        Me.lblLimitAccessB.Text = "Limit access to"
        Me.lblLimitAccessB.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'txtIntegrationDoor2
        '
        Me.txtIntegrationDoor2.BackColor = System.Drawing.SystemColors.Window
        Me.txtIntegrationDoor2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtIntegrationDoor2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtIntegrationDoor2.Location = New System.Drawing.Point(116, 69)
        Me.txtIntegrationDoor2.Name = "txtIntegrationDoor2"
        Me.txtIntegrationDoor2.Size = New System.Drawing.Size(95, 20)
        Me.txtIntegrationDoor2.TabIndex = 91
        '
        'accessRulePanelB
        '
        Me.accessRulePanelB.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.accessRulePanelB.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.accessRulePanelB.Location = New System.Drawing.Point(221, 42)
        Me.accessRulePanelB.Name = "accessRulePanelB"
        Me.accessRulePanelB.Size = New System.Drawing.Size(204, 108)
        Me.accessRulePanelB.TabIndex = 94
        '
        'TabPage4
        '
        Me.TabPage4.BackColor = System.Drawing.Color.White
        Me.TabPage4.Controls.Add(Me.lblActivateDoorControlC)
        Me.TabPage4.Controls.Add(Me.txtDoorOpenTime3)
        Me.TabPage4.Controls.Add(Me.lblSec3)
        Me.TabPage4.Controls.Add(Me.lblSecC)
        Me.TabPage4.Controls.Add(Me.txtIntegrationDoor3)
        Me.TabPage4.Controls.Add(Me.lblAccessIntegrationC)
        Me.TabPage4.Controls.Add(Me.lblIntegrationDoor3)
        Me.TabPage4.Controls.Add(Me.cbAccessIntegration3)
        Me.TabPage4.Controls.Add(Me.lblAIOpenTime3)
        Me.TabPage4.Controls.Add(Me.txtIntegrationDoorOpenTime3)
        Me.TabPage4.Controls.Add(Me.lblNewStatusC)
        Me.TabPage4.Controls.Add(Me.cbDoorControlStatusNew3)
        Me.TabPage4.Controls.Add(Me.chkDoorControlForVisitorFail3)
        Me.TabPage4.Controls.Add(Me.chkDoorControlForStaffFail3)
        Me.TabPage4.Controls.Add(Me.chkDoorControlAfterStaffLogin3)
        Me.TabPage4.Controls.Add(Me.lblLimitCommC)
        Me.TabPage4.Controls.Add(Me.cmbLimitCommC)
        Me.TabPage4.Controls.Add(Me.chkDoorControlForSignOut3)
        Me.TabPage4.Controls.Add(Me.chkDoorControlAfterGuestLogin3)
        Me.TabPage4.Controls.Add(Me.chkDoorControlAllowPreRegVisitors3)
        Me.TabPage4.Controls.Add(Me.lblRelayDeviceC)
        Me.TabPage4.Controls.Add(Me.numRelayPort3)
        Me.TabPage4.Controls.Add(Me.lblRelayPortC)
        Me.TabPage4.Controls.Add(Me.cbRelayDevice3)
        Me.TabPage4.Controls.Add(Me.lblStatusC)
        Me.TabPage4.Controls.Add(Me.cbDoorControlStatus3)
        Me.TabPage4.Controls.Add(Me.lblOpenTimeC)
        Me.TabPage4.Controls.Add(Me.lblGroupC)
        Me.TabPage4.Controls.Add(Me.cmbGroups3)
        Me.TabPage4.Controls.Add(Me.lblLimitC)
        Me.TabPage4.Controls.Add(Me.accessRulePanelC)
        Me.TabPage4.Location = New System.Drawing.Point(4, 22)
        Me.TabPage4.Name = "TabPage4"
        Me.TabPage4.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage4.Size = New System.Drawing.Size(428, 176)
        Me.TabPage4.TabIndex = 3
        Me.TabPage4.Text = "Access Rule C"
        '
        'lblActivateDoorControlC
        '
        Me.lblActivateDoorControlC.AutoSize = True
        Me.lblActivateDoorControlC.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblActivateDoorControlC.Location = New System.Drawing.Point(221, 26)
        Me.lblActivateDoorControlC.Name = "lblActivateDoorControlC"
        Me.lblActivateDoorControlC.Size = New System.Drawing.Size(156, 13)
        Me.lblActivateDoorControlC.TabIndex = 92
        Me.lblActivateDoorControlC.Text = "Activate door control after"
        '
        'txtDoorOpenTime3
        '
        Me.txtDoorOpenTime3.BackColor = System.Drawing.SystemColors.Window
        Me.txtDoorOpenTime3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtDoorOpenTime3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDoorOpenTime3.Location = New System.Drawing.Point(116, 53)
        Me.txtDoorOpenTime3.Name = "txtDoorOpenTime3"
        Me.txtDoorOpenTime3.Size = New System.Drawing.Size(31, 20)
        Me.txtDoorOpenTime3.TabIndex = 55
        Me.txtDoorOpenTime3.Text = "10"
        '
        'lblSec3
        '
        Me.lblSec3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSec3.Location = New System.Drawing.Point(147, 85)
        Me.lblSec3.Name = "lblSec3"
        Me.lblSec3.Size = New System.Drawing.Size(30, 10)
        Me.lblSec3.TabIndex = 86
        Me.lblSec3.Text = "sec"
        '
        'lblSecC
        '
        Me.lblSecC.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSecC.Location = New System.Drawing.Point(147, 53)
        Me.lblSecC.Name = "lblSecC"
        Me.lblSecC.Size = New System.Drawing.Size(30, 10)
        Me.lblSecC.TabIndex = 58
        Me.lblSecC.Text = "sec"
        '
        'txtIntegrationDoor3
        '
        Me.txtIntegrationDoor3.BackColor = System.Drawing.SystemColors.Window
        Me.txtIntegrationDoor3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtIntegrationDoor3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtIntegrationDoor3.Location = New System.Drawing.Point(116, 69)
        Me.txtIntegrationDoor3.Name = "txtIntegrationDoor3"
        Me.txtIntegrationDoor3.Size = New System.Drawing.Size(95, 20)
        Me.txtIntegrationDoor3.TabIndex = 91
        '
        'lblAccessIntegrationC
        '
        Me.lblAccessIntegrationC.AutoSize = True
        Me.lblAccessIntegrationC.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAccessIntegrationC.Location = New System.Drawing.Point(10, 37)
        Me.lblAccessIntegrationC.MaximumSize = New System.Drawing.Size(103, 14)
        Me.lblAccessIntegrationC.MinimumSize = New System.Drawing.Size(103, 14)
        Me.lblAccessIntegrationC.Name = "lblAccessIntegrationC"
        Me.lblAccessIntegrationC.Size = New System.Drawing.Size(103, 14)
        Me.lblAccessIntegrationC.TabIndex = 89
        Me.lblAccessIntegrationC.Text = "Access Integration"
        Me.lblAccessIntegrationC.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblIntegrationDoor3
        '
        Me.lblIntegrationDoor3.AutoSize = True
        Me.lblIntegrationDoor3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblIntegrationDoor3.Location = New System.Drawing.Point(10, 69)
        Me.lblIntegrationDoor3.MaximumSize = New System.Drawing.Size(103, 14)
        Me.lblIntegrationDoor3.MinimumSize = New System.Drawing.Size(103, 14)
        Me.lblIntegrationDoor3.Name = "lblIntegrationDoor3"
        Me.lblIntegrationDoor3.Size = New System.Drawing.Size(103, 14)
        Me.lblIntegrationDoor3.TabIndex = 88
        Me.lblIntegrationDoor3.Text = "Integration door"
        Me.lblIntegrationDoor3.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'cbAccessIntegration3
        '
        Me.cbAccessIntegration3.DisplayMember = "IntegrationName"
        Me.cbAccessIntegration3.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbAccessIntegration3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbAccessIntegration3.FormattingEnabled = True
        Me.cbAccessIntegration3.Location = New System.Drawing.Point(116, 37)
        Me.cbAccessIntegration3.MaxDropDownItems = 100
        Me.cbAccessIntegration3.Name = "cbAccessIntegration3"
        Me.cbAccessIntegration3.Size = New System.Drawing.Size(95, 21)
        Me.cbAccessIntegration3.TabIndex = 87
        Me.cbAccessIntegration3.ValueMember = "IntegrationID"
        '
        'lblAIOpenTime3
        '
        Me.lblAIOpenTime3.AutoSize = True
        Me.lblAIOpenTime3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAIOpenTime3.Location = New System.Drawing.Point(10, 85)
        Me.lblAIOpenTime3.MaximumSize = New System.Drawing.Size(103, 14)
        Me.lblAIOpenTime3.MinimumSize = New System.Drawing.Size(103, 14)
        Me.lblAIOpenTime3.Name = "lblAIOpenTime3"
        Me.lblAIOpenTime3.Size = New System.Drawing.Size(103, 14)
        Me.lblAIOpenTime3.TabIndex = 85
        Me.lblAIOpenTime3.Text = "Open time"
        Me.lblAIOpenTime3.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'txtIntegrationDoorOpenTime3
        '
        Me.txtIntegrationDoorOpenTime3.BackColor = System.Drawing.SystemColors.Window
        Me.txtIntegrationDoorOpenTime3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtIntegrationDoorOpenTime3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtIntegrationDoorOpenTime3.Location = New System.Drawing.Point(116, 85)
        Me.txtIntegrationDoorOpenTime3.Name = "txtIntegrationDoorOpenTime3"
        Me.txtIntegrationDoorOpenTime3.Size = New System.Drawing.Size(31, 20)
        Me.txtIntegrationDoorOpenTime3.TabIndex = 84
        Me.txtIntegrationDoorOpenTime3.Text = "10"
        '
        'lblNewStatusC
        '
        Me.lblNewStatusC.AutoSize = True
        Me.lblNewStatusC.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNewStatusC.Location = New System.Drawing.Point(10, 147)
        Me.lblNewStatusC.MaximumSize = New System.Drawing.Size(103, 14)
        Me.lblNewStatusC.MinimumSize = New System.Drawing.Size(103, 14)
        Me.lblNewStatusC.Name = "lblNewStatusC"
        Me.lblNewStatusC.Size = New System.Drawing.Size(103, 14)
        Me.lblNewStatusC.TabIndex = 78
        Me.lblNewStatusC.Text = "New Status"
        Me.lblNewStatusC.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'cbDoorControlStatusNew3
        '
        Me.cbDoorControlStatusNew3.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbDoorControlStatusNew3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbDoorControlStatusNew3.FormattingEnabled = True
        Me.cbDoorControlStatusNew3.Location = New System.Drawing.Point(116, 147)
        Me.cbDoorControlStatusNew3.Name = "cbDoorControlStatusNew3"
        Me.cbDoorControlStatusNew3.Size = New System.Drawing.Size(95, 21)
        Me.cbDoorControlStatusNew3.TabIndex = 77
        '
        'chkDoorControlForVisitorFail3
        '
        Me.chkDoorControlForVisitorFail3.AutoSize = True
        Me.chkDoorControlForVisitorFail3.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.chkDoorControlForVisitorFail3.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.chkDoorControlForVisitorFail3.Checked = False
        Me.chkDoorControlForVisitorFail3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkDoorControlForVisitorFail3.Location = New System.Drawing.Point(226, 113)
        Me.chkDoorControlForVisitorFail3.Margin = New System.Windows.Forms.Padding(0)
        Me.chkDoorControlForVisitorFail3.MaximumSize = New System.Drawing.Size(300, 24)
        Me.chkDoorControlForVisitorFail3.MinimumSize = New System.Drawing.Size(96, 12)
        Me.chkDoorControlForVisitorFail3.Name = "chkDoorControlForVisitorFail3"
        Me.chkDoorControlForVisitorFail3.Size = New System.Drawing.Size(183, 15)
        Me.chkDoorControlForVisitorFail3.TabIndex = 76
        Me.chkDoorControlForVisitorFail3.Text = "Canceled Visitor Sign-In"
        '
        'chkDoorControlForStaffFail3
        '
        Me.chkDoorControlForStaffFail3.AutoSize = True
        Me.chkDoorControlForStaffFail3.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.chkDoorControlForStaffFail3.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.chkDoorControlForStaffFail3.Checked = False
        Me.chkDoorControlForStaffFail3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkDoorControlForStaffFail3.Location = New System.Drawing.Point(226, 129)
        Me.chkDoorControlForStaffFail3.Margin = New System.Windows.Forms.Padding(0)
        Me.chkDoorControlForStaffFail3.MaximumSize = New System.Drawing.Size(300, 24)
        Me.chkDoorControlForStaffFail3.MinimumSize = New System.Drawing.Size(96, 12)
        Me.chkDoorControlForStaffFail3.Name = "chkDoorControlForStaffFail3"
        Me.chkDoorControlForStaffFail3.Size = New System.Drawing.Size(175, 15)
        Me.chkDoorControlForStaffFail3.TabIndex = 75
        Me.chkDoorControlForStaffFail3.Text = "Canceled Staff Sign-In"
        '
        'chkDoorControlAfterStaffLogin3
        '
        Me.chkDoorControlAfterStaffLogin3.AutoSize = True
        Me.chkDoorControlAfterStaffLogin3.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.chkDoorControlAfterStaffLogin3.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.chkDoorControlAfterStaffLogin3.Checked = False
        Me.chkDoorControlAfterStaffLogin3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkDoorControlAfterStaffLogin3.Location = New System.Drawing.Point(226, 97)
        Me.chkDoorControlAfterStaffLogin3.Margin = New System.Windows.Forms.Padding(0)
        Me.chkDoorControlAfterStaffLogin3.MaximumSize = New System.Drawing.Size(300, 24)
        Me.chkDoorControlAfterStaffLogin3.MinimumSize = New System.Drawing.Size(96, 12)
        Me.chkDoorControlAfterStaffLogin3.Name = "chkDoorControlAfterStaffLogin3"
        Me.chkDoorControlAfterStaffLogin3.Size = New System.Drawing.Size(184, 15)
        Me.chkDoorControlAfterStaffLogin3.TabIndex = 74
        Me.chkDoorControlAfterStaffLogin3.Text = "Successful Staff Sign-In"
        '
        'lblLimitCommC
        '
        Me.lblLimitCommC.AutoSize = True
        Me.lblLimitCommC.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLimitCommC.Location = New System.Drawing.Point(10, 163)
        Me.lblLimitCommC.MaximumSize = New System.Drawing.Size(103, 14)
        Me.lblLimitCommC.MinimumSize = New System.Drawing.Size(103, 14)
        Me.lblLimitCommC.Name = "lblLimitCommC"
        Me.lblLimitCommC.Size = New System.Drawing.Size(103, 14)
        Me.lblLimitCommC.TabIndex = 72
        Me.lblLimitCommC.Text = "One Comm"
        Me.lblLimitCommC.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'cmbLimitCommC
        '
        Me.cmbLimitCommC.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbLimitCommC.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbLimitCommC.FormattingEnabled = True
        Me.cmbLimitCommC.Items.AddRange(New Object() {"[DO NOT LIMIT]", "Comm A", "Comm B", "Comm C", "Comm D"})
        Me.cmbLimitCommC.Location = New System.Drawing.Point(116, 163)
        Me.cmbLimitCommC.Name = "cmbLimitCommC"
        Me.cmbLimitCommC.Size = New System.Drawing.Size(95, 21)
        Me.cmbLimitCommC.TabIndex = 73
        '
        'chkDoorControlForSignOut3
        '
        Me.chkDoorControlForSignOut3.AutoSize = True
        Me.chkDoorControlForSignOut3.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.chkDoorControlForSignOut3.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.chkDoorControlForSignOut3.Checked = False
        Me.chkDoorControlForSignOut3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkDoorControlForSignOut3.Location = New System.Drawing.Point(226, 81)
        Me.chkDoorControlForSignOut3.Margin = New System.Windows.Forms.Padding(0)
        Me.chkDoorControlForSignOut3.MaximumSize = New System.Drawing.Size(300, 24)
        Me.chkDoorControlForSignOut3.MinimumSize = New System.Drawing.Size(96, 12)
        Me.chkDoorControlForSignOut3.Name = "chkDoorControlForSignOut3"
        Me.chkDoorControlForSignOut3.Size = New System.Drawing.Size(141, 15)
        Me.chkDoorControlForSignOut3.TabIndex = 69
        Me.chkDoorControlForSignOut3.Text = "Visitor Signs Out"
        '
        'chkDoorControlAfterGuestLogin3
        '
        Me.chkDoorControlAfterGuestLogin3.AutoSize = True
        Me.chkDoorControlAfterGuestLogin3.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.chkDoorControlAfterGuestLogin3.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.chkDoorControlAfterGuestLogin3.Checked = False
        Me.chkDoorControlAfterGuestLogin3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkDoorControlAfterGuestLogin3.Location = New System.Drawing.Point(226, 49)
        Me.chkDoorControlAfterGuestLogin3.Margin = New System.Windows.Forms.Padding(0)
        Me.chkDoorControlAfterGuestLogin3.MaximumSize = New System.Drawing.Size(300, 24)
        Me.chkDoorControlAfterGuestLogin3.MinimumSize = New System.Drawing.Size(96, 12)
        Me.chkDoorControlAfterGuestLogin3.Name = "chkDoorControlAfterGuestLogin3"
        Me.chkDoorControlAfterGuestLogin3.Size = New System.Drawing.Size(192, 15)
        Me.chkDoorControlAfterGuestLogin3.TabIndex = 67
        Me.chkDoorControlAfterGuestLogin3.Text = "Successful Visitor Sign-In"
        '
        'chkDoorControlAllowPreRegVisitors3
        '
        Me.chkDoorControlAllowPreRegVisitors3.AutoSize = True
        Me.chkDoorControlAllowPreRegVisitors3.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.chkDoorControlAllowPreRegVisitors3.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.chkDoorControlAllowPreRegVisitors3.Checked = False
        Me.chkDoorControlAllowPreRegVisitors3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkDoorControlAllowPreRegVisitors3.Location = New System.Drawing.Point(247, 65)
        Me.chkDoorControlAllowPreRegVisitors3.Margin = New System.Windows.Forms.Padding(0)
        Me.chkDoorControlAllowPreRegVisitors3.MaximumSize = New System.Drawing.Size(300, 24)
        Me.chkDoorControlAllowPreRegVisitors3.MinimumSize = New System.Drawing.Size(96, 12)
        Me.chkDoorControlAllowPreRegVisitors3.Name = "chkDoorControlAllowPreRegVisitors3"
        Me.chkDoorControlAllowPreRegVisitors3.Size = New System.Drawing.Size(205, 15)
        Me.chkDoorControlAllowPreRegVisitors3.TabIndex = 61
        Me.chkDoorControlAllowPreRegVisitors3.Text = "Only Pre-Registered Visitors"
        '
        'lblRelayDeviceC
        '
        Me.lblRelayDeviceC.AutoSize = True
        Me.lblRelayDeviceC.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblRelayDeviceC.Location = New System.Drawing.Point(1, 6)
        Me.lblRelayDeviceC.MaximumSize = New System.Drawing.Size(112, 14)
        Me.lblRelayDeviceC.MinimumSize = New System.Drawing.Size(112, 14)
        Me.lblRelayDeviceC.Name = "lblRelayDeviceC"
        Me.lblRelayDeviceC.Size = New System.Drawing.Size(112, 14)
        Me.lblRelayDeviceC.TabIndex = 68
        Me.lblRelayDeviceC.Text = "Active relay device"
        Me.lblRelayDeviceC.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'numRelayPort3
        '
        Me.numRelayPort3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.numRelayPort3.Location = New System.Drawing.Point(116, 19)
        Me.numRelayPort3.Name = "numRelayPort3"
        Me.numRelayPort3.Size = New System.Drawing.Size(45, 20)
        Me.numRelayPort3.TabIndex = 65
        Me.numRelayPort3.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'lblRelayPortC
        '
        Me.lblRelayPortC.AutoSize = True
        Me.lblRelayPortC.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblRelayPortC.Location = New System.Drawing.Point(10, 21)
        Me.lblRelayPortC.MaximumSize = New System.Drawing.Size(103, 14)
        Me.lblRelayPortC.MinimumSize = New System.Drawing.Size(103, 14)
        Me.lblRelayPortC.Name = "lblRelayPortC"
        Me.lblRelayPortC.Size = New System.Drawing.Size(103, 14)
        Me.lblRelayPortC.TabIndex = 62
        Me.lblRelayPortC.Text = "Relay port"
        Me.lblRelayPortC.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'cbRelayDevice3
        '
        Me.cbRelayDevice3.DisplayMember = "IOTDeviceName"
        Me.cbRelayDevice3.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbRelayDevice3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbRelayDevice3.FormattingEnabled = True
        Me.cbRelayDevice3.Location = New System.Drawing.Point(116, 5)
        Me.cbRelayDevice3.Name = "cbRelayDevice3"
        Me.cbRelayDevice3.Size = New System.Drawing.Size(95, 21)
        Me.cbRelayDevice3.TabIndex = 60
        Me.cbRelayDevice3.ValueMember = "IOTDeviceSys"
        '
        'lblStatusC
        '
        Me.lblStatusC.AutoSize = True
        Me.lblStatusC.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblStatusC.Location = New System.Drawing.Point(10, 132)
        Me.lblStatusC.MaximumSize = New System.Drawing.Size(103, 14)
        Me.lblStatusC.MinimumSize = New System.Drawing.Size(103, 14)
        Me.lblStatusC.Name = "lblStatusC"
        Me.lblStatusC.Size = New System.Drawing.Size(103, 14)
        Me.lblStatusC.TabIndex = 66
        Me.lblStatusC.Text = "Old Status"
        Me.lblStatusC.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'cbDoorControlStatus3
        '
        Me.cbDoorControlStatus3.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbDoorControlStatus3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbDoorControlStatus3.FormattingEnabled = True
        Me.cbDoorControlStatus3.Location = New System.Drawing.Point(116, 131)
        Me.cbDoorControlStatus3.Name = "cbDoorControlStatus3"
        Me.cbDoorControlStatus3.Size = New System.Drawing.Size(95, 21)
        Me.cbDoorControlStatus3.TabIndex = 64
        '
        'lblOpenTimeC
        '
        Me.lblOpenTimeC.AutoSize = True
        Me.lblOpenTimeC.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblOpenTimeC.Location = New System.Drawing.Point(10, 53)
        Me.lblOpenTimeC.MaximumSize = New System.Drawing.Size(103, 14)
        Me.lblOpenTimeC.MinimumSize = New System.Drawing.Size(103, 14)
        Me.lblOpenTimeC.Name = "lblOpenTimeC"
        Me.lblOpenTimeC.Size = New System.Drawing.Size(103, 14)
        Me.lblOpenTimeC.TabIndex = 57
        Me.lblOpenTimeC.Text = "Open time"
        Me.lblOpenTimeC.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblGroupC
        '
        Me.lblGroupC.AutoSize = True
        Me.lblGroupC.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblGroupC.Location = New System.Drawing.Point(10, 115)
        Me.lblGroupC.MaximumSize = New System.Drawing.Size(103, 14)
        Me.lblGroupC.MinimumSize = New System.Drawing.Size(103, 14)
        Me.lblGroupC.Name = "lblGroupC"
        Me.lblGroupC.Size = New System.Drawing.Size(103, 14)
        Me.lblGroupC.TabIndex = 63
        Me.lblGroupC.Text = "One Group"
        Me.lblGroupC.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'cmbGroups3
        '
        Me.cmbGroups3.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbGroups3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbGroups3.FormattingEnabled = True
        Me.cmbGroups3.Location = New System.Drawing.Point(116, 115)
        Me.cmbGroups3.Name = "cmbGroups3"
        Me.cmbGroups3.Size = New System.Drawing.Size(95, 21)
        Me.cmbGroups3.TabIndex = 56
        '
        'lblLimitC
        '
        Me.lblLimitC.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLimitC.Location = New System.Drawing.Point(10, 102)
        Me.lblLimitC.MaximumSize = New System.Drawing.Size(103, 14)
        Me.lblLimitC.MinimumSize = New System.Drawing.Size(103, 14)
        Me.lblLimitC.Name = "lblLimitC"
        Me.lblLimitC.Size = New System.Drawing.Size(103, 14)
        Me.lblLimitC.TabIndex = 59
        Me.lblLimitC.Text = "Limit access to"
        Me.lblLimitC.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'accessRulePanelC
        '
        Me.accessRulePanelC.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.accessRulePanelC.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.accessRulePanelC.Location = New System.Drawing.Point(221, 42)
        Me.accessRulePanelC.Name = "accessRulePanelC"
        Me.accessRulePanelC.Size = New System.Drawing.Size(204, 108)
        Me.accessRulePanelC.TabIndex = 95
        '
        'TabPage5
        '
        Me.TabPage5.BackColor = System.Drawing.Color.White
        Me.TabPage5.Controls.Add(Me.lblActivateDoorControlD)
        Me.TabPage5.Controls.Add(Me.txtIntegrationDoorOpenTime4)
        Me.TabPage5.Controls.Add(Me.txtDoorOpenTime4)
        Me.TabPage5.Controls.Add(Me.lblSec4)
        Me.TabPage5.Controls.Add(Me.lblSecD)
        Me.TabPage5.Controls.Add(Me.txtIntegrationDoor4)
        Me.TabPage5.Controls.Add(Me.lblAccessIntegrationD)
        Me.TabPage5.Controls.Add(Me.lblIntegrationDoor4)
        Me.TabPage5.Controls.Add(Me.cbAccessIntegration4)
        Me.TabPage5.Controls.Add(Me.lblAIOpenTime4)
        Me.TabPage5.Controls.Add(Me.lblNewStatusD)
        Me.TabPage5.Controls.Add(Me.cbDoorControlStatusNew4)
        Me.TabPage5.Controls.Add(Me.chkDoorControlForVisitorFail4)
        Me.TabPage5.Controls.Add(Me.chkDoorControlForStaffFail4)
        Me.TabPage5.Controls.Add(Me.chkDoorControlAfterStaffLogin4)
        Me.TabPage5.Controls.Add(Me.lblLimitCommD)
        Me.TabPage5.Controls.Add(Me.cmbLimitCommD)
        Me.TabPage5.Controls.Add(Me.chkDoorControlForSignOut4)
        Me.TabPage5.Controls.Add(Me.chkDoorControlAfterGuestLogin4)
        Me.TabPage5.Controls.Add(Me.chkDoorControlAllowPreRegVisitors4)
        Me.TabPage5.Controls.Add(Me.lblRelayDeviceD)
        Me.TabPage5.Controls.Add(Me.numRelayPort4)
        Me.TabPage5.Controls.Add(Me.lblRelayPortD)
        Me.TabPage5.Controls.Add(Me.cbRelayDevice4)
        Me.TabPage5.Controls.Add(Me.lblStatusD)
        Me.TabPage5.Controls.Add(Me.cbDoorControlStatus4)
        Me.TabPage5.Controls.Add(Me.lblOpenTimeD)
        Me.TabPage5.Controls.Add(Me.lblGroupD)
        Me.TabPage5.Controls.Add(Me.cmbGroups4)
        Me.TabPage5.Controls.Add(Me.lblLimitD)
        Me.TabPage5.Controls.Add(Me.accessRulePanelD)
        Me.TabPage5.Location = New System.Drawing.Point(4, 22)
        Me.TabPage5.Name = "TabPage5"
        Me.TabPage5.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage5.Size = New System.Drawing.Size(428, 176)
        Me.TabPage5.TabIndex = 4
        Me.TabPage5.Text = "Access Rule D"
        '
        'lblActivateDoorControlD
        '
        Me.lblActivateDoorControlD.AutoSize = True
        Me.lblActivateDoorControlD.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblActivateDoorControlD.Location = New System.Drawing.Point(221, 26)
        Me.lblActivateDoorControlD.Name = "lblActivateDoorControlD"
        Me.lblActivateDoorControlD.Size = New System.Drawing.Size(156, 13)
        Me.lblActivateDoorControlD.TabIndex = 91
        Me.lblActivateDoorControlD.Text = "Activate door control after"
        '
        'txtIntegrationDoorOpenTime4
        '
        Me.txtIntegrationDoorOpenTime4.BackColor = System.Drawing.SystemColors.Window
        Me.txtIntegrationDoorOpenTime4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtIntegrationDoorOpenTime4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtIntegrationDoorOpenTime4.Location = New System.Drawing.Point(116, 85)
        Me.txtIntegrationDoorOpenTime4.Name = "txtIntegrationDoorOpenTime4"
        Me.txtIntegrationDoorOpenTime4.Size = New System.Drawing.Size(31, 20)
        Me.txtIntegrationDoorOpenTime4.TabIndex = 84
        Me.txtIntegrationDoorOpenTime4.Text = "10"
        '
        'txtDoorOpenTime4
        '
        Me.txtDoorOpenTime4.BackColor = System.Drawing.SystemColors.Window
        Me.txtDoorOpenTime4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtDoorOpenTime4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDoorOpenTime4.Location = New System.Drawing.Point(116, 53)
        Me.txtDoorOpenTime4.Name = "txtDoorOpenTime4"
        Me.txtDoorOpenTime4.Size = New System.Drawing.Size(31, 20)
        Me.txtDoorOpenTime4.TabIndex = 55
        Me.txtDoorOpenTime4.Text = "10"
        '
        'lblSec4
        '
        Me.lblSec4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSec4.Location = New System.Drawing.Point(147, 85)
        Me.lblSec4.Name = "lblSec4"
        Me.lblSec4.Size = New System.Drawing.Size(30, 10)
        Me.lblSec4.TabIndex = 86
        Me.lblSec4.Text = "sec"
        '
        'lblSecD
        '
        Me.lblSecD.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSecD.Location = New System.Drawing.Point(147, 53)
        Me.lblSecD.Name = "lblSecD"
        Me.lblSecD.Size = New System.Drawing.Size(30, 10)
        Me.lblSecD.TabIndex = 58
        Me.lblSecD.Text = "sec"
        '
        'txtIntegrationDoor4
        '
        Me.txtIntegrationDoor4.BackColor = System.Drawing.SystemColors.Window
        Me.txtIntegrationDoor4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtIntegrationDoor4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtIntegrationDoor4.Location = New System.Drawing.Point(116, 69)
        Me.txtIntegrationDoor4.Name = "txtIntegrationDoor4"
        Me.txtIntegrationDoor4.Size = New System.Drawing.Size(95, 20)
        Me.txtIntegrationDoor4.TabIndex = 90
        '
        'lblAccessIntegrationD
        '
        Me.lblAccessIntegrationD.AutoSize = True
        Me.lblAccessIntegrationD.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAccessIntegrationD.Location = New System.Drawing.Point(10, 37)
        Me.lblAccessIntegrationD.MaximumSize = New System.Drawing.Size(103, 14)
        Me.lblAccessIntegrationD.MinimumSize = New System.Drawing.Size(103, 14)
        Me.lblAccessIntegrationD.Name = "lblAccessIntegrationD"
        Me.lblAccessIntegrationD.Size = New System.Drawing.Size(103, 14)
        Me.lblAccessIntegrationD.TabIndex = 89
        Me.lblAccessIntegrationD.Text = "Access Integration"
        Me.lblAccessIntegrationD.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblIntegrationDoor4
        '
        Me.lblIntegrationDoor4.AutoSize = True
        Me.lblIntegrationDoor4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblIntegrationDoor4.Location = New System.Drawing.Point(10, 69)
        Me.lblIntegrationDoor4.MaximumSize = New System.Drawing.Size(103, 14)
        Me.lblIntegrationDoor4.MinimumSize = New System.Drawing.Size(103, 14)
        Me.lblIntegrationDoor4.Name = "lblIntegrationDoor4"
        Me.lblIntegrationDoor4.Size = New System.Drawing.Size(103, 14)
        Me.lblIntegrationDoor4.TabIndex = 88
        Me.lblIntegrationDoor4.Text = "Integration door"
        Me.lblIntegrationDoor4.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'cbAccessIntegration4
        '
        Me.cbAccessIntegration4.DisplayMember = "IntegrationName"
        Me.cbAccessIntegration4.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbAccessIntegration4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbAccessIntegration4.FormattingEnabled = True
        Me.cbAccessIntegration4.Location = New System.Drawing.Point(116, 37)
        Me.cbAccessIntegration4.MaxDropDownItems = 100
        Me.cbAccessIntegration4.Name = "cbAccessIntegration4"
        Me.cbAccessIntegration4.Size = New System.Drawing.Size(95, 21)
        Me.cbAccessIntegration4.TabIndex = 87
        Me.cbAccessIntegration4.ValueMember = "IntegrationID"
        '
        'lblAIOpenTime4
        '
        Me.lblAIOpenTime4.AutoSize = True
        Me.lblAIOpenTime4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAIOpenTime4.Location = New System.Drawing.Point(10, 85)
        Me.lblAIOpenTime4.MaximumSize = New System.Drawing.Size(103, 14)
        Me.lblAIOpenTime4.MinimumSize = New System.Drawing.Size(103, 14)
        Me.lblAIOpenTime4.Name = "lblAIOpenTime4"
        Me.lblAIOpenTime4.Size = New System.Drawing.Size(103, 14)
        Me.lblAIOpenTime4.TabIndex = 85
        Me.lblAIOpenTime4.Text = "Open time"
        Me.lblAIOpenTime4.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblNewStatusD
        '
        Me.lblNewStatusD.AutoSize = True
        Me.lblNewStatusD.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNewStatusD.Location = New System.Drawing.Point(10, 147)
        Me.lblNewStatusD.MaximumSize = New System.Drawing.Size(103, 14)
        Me.lblNewStatusD.MinimumSize = New System.Drawing.Size(103, 14)
        Me.lblNewStatusD.Name = "lblNewStatusD"
        Me.lblNewStatusD.Size = New System.Drawing.Size(103, 14)
        Me.lblNewStatusD.TabIndex = 80
        Me.lblNewStatusD.Text = "New Status"
        Me.lblNewStatusD.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'cbDoorControlStatusNew4
        '
        Me.cbDoorControlStatusNew4.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbDoorControlStatusNew4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbDoorControlStatusNew4.FormattingEnabled = True
        Me.cbDoorControlStatusNew4.Location = New System.Drawing.Point(116, 147)
        Me.cbDoorControlStatusNew4.Name = "cbDoorControlStatusNew4"
        Me.cbDoorControlStatusNew4.Size = New System.Drawing.Size(95, 21)
        Me.cbDoorControlStatusNew4.TabIndex = 79
        '
        'chkDoorControlForVisitorFail4
        '
        Me.chkDoorControlForVisitorFail4.AutoSize = True
        Me.chkDoorControlForVisitorFail4.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.chkDoorControlForVisitorFail4.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.chkDoorControlForVisitorFail4.Checked = False
        Me.chkDoorControlForVisitorFail4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkDoorControlForVisitorFail4.Location = New System.Drawing.Point(226, 113)
        Me.chkDoorControlForVisitorFail4.Margin = New System.Windows.Forms.Padding(0)
        Me.chkDoorControlForVisitorFail4.MaximumSize = New System.Drawing.Size(300, 24)
        Me.chkDoorControlForVisitorFail4.MinimumSize = New System.Drawing.Size(96, 12)
        Me.chkDoorControlForVisitorFail4.Name = "chkDoorControlForVisitorFail4"
        Me.chkDoorControlForVisitorFail4.Size = New System.Drawing.Size(183, 15)
        Me.chkDoorControlForVisitorFail4.TabIndex = 78
        Me.chkDoorControlForVisitorFail4.Text = "Canceled Visitor Sign-In"
        '
        'chkDoorControlForStaffFail4
        '
        Me.chkDoorControlForStaffFail4.AutoSize = True
        Me.chkDoorControlForStaffFail4.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.chkDoorControlForStaffFail4.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.chkDoorControlForStaffFail4.Checked = False
        Me.chkDoorControlForStaffFail4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkDoorControlForStaffFail4.Location = New System.Drawing.Point(226, 129)
        Me.chkDoorControlForStaffFail4.Margin = New System.Windows.Forms.Padding(0)
        Me.chkDoorControlForStaffFail4.MaximumSize = New System.Drawing.Size(300, 24)
        Me.chkDoorControlForStaffFail4.MinimumSize = New System.Drawing.Size(96, 12)
        Me.chkDoorControlForStaffFail4.Name = "chkDoorControlForStaffFail4"
        Me.chkDoorControlForStaffFail4.Size = New System.Drawing.Size(175, 15)
        Me.chkDoorControlForStaffFail4.TabIndex = 77
        Me.chkDoorControlForStaffFail4.Text = "Canceled Staff Sign-In"
        '
        'chkDoorControlAfterStaffLogin4
        '
        Me.chkDoorControlAfterStaffLogin4.AutoSize = True
        Me.chkDoorControlAfterStaffLogin4.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.chkDoorControlAfterStaffLogin4.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.chkDoorControlAfterStaffLogin4.Checked = False
        Me.chkDoorControlAfterStaffLogin4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkDoorControlAfterStaffLogin4.Location = New System.Drawing.Point(226, 97)
        Me.chkDoorControlAfterStaffLogin4.Margin = New System.Windows.Forms.Padding(0)
        Me.chkDoorControlAfterStaffLogin4.MaximumSize = New System.Drawing.Size(300, 24)
        Me.chkDoorControlAfterStaffLogin4.MinimumSize = New System.Drawing.Size(96, 12)
        Me.chkDoorControlAfterStaffLogin4.Name = "chkDoorControlAfterStaffLogin4"
        Me.chkDoorControlAfterStaffLogin4.Size = New System.Drawing.Size(184, 15)
        Me.chkDoorControlAfterStaffLogin4.TabIndex = 76
        Me.chkDoorControlAfterStaffLogin4.Text = "Successful Staff Sign-In"
        '
        'lblLimitCommD
        '
        Me.lblLimitCommD.AutoSize = True
        Me.lblLimitCommD.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLimitCommD.Location = New System.Drawing.Point(10, 163)
        Me.lblLimitCommD.MaximumSize = New System.Drawing.Size(103, 14)
        Me.lblLimitCommD.MinimumSize = New System.Drawing.Size(103, 14)
        Me.lblLimitCommD.Name = "lblLimitCommD"
        Me.lblLimitCommD.Size = New System.Drawing.Size(103, 14)
        Me.lblLimitCommD.TabIndex = 74
        Me.lblLimitCommD.Text = "One Comm"
        Me.lblLimitCommD.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'cmbLimitCommD
        '
        Me.cmbLimitCommD.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbLimitCommD.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbLimitCommD.FormattingEnabled = True
        Me.cmbLimitCommD.Items.AddRange(New Object() {"[DO NOT LIMIT]", "Comm A", "Comm B", "Comm C", "Comm D"})
        Me.cmbLimitCommD.Location = New System.Drawing.Point(116, 163)
        Me.cmbLimitCommD.Name = "cmbLimitCommD"
        Me.cmbLimitCommD.Size = New System.Drawing.Size(95, 21)
        Me.cmbLimitCommD.TabIndex = 75
        '
        'chkDoorControlForSignOut4
        '
        Me.chkDoorControlForSignOut4.AutoSize = True
        Me.chkDoorControlForSignOut4.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.chkDoorControlForSignOut4.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.chkDoorControlForSignOut4.Checked = False
        Me.chkDoorControlForSignOut4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkDoorControlForSignOut4.Location = New System.Drawing.Point(226, 81)
        Me.chkDoorControlForSignOut4.Margin = New System.Windows.Forms.Padding(0)
        Me.chkDoorControlForSignOut4.MaximumSize = New System.Drawing.Size(300, 24)
        Me.chkDoorControlForSignOut4.MinimumSize = New System.Drawing.Size(96, 12)
        Me.chkDoorControlForSignOut4.Name = "chkDoorControlForSignOut4"
        Me.chkDoorControlForSignOut4.Size = New System.Drawing.Size(141, 15)
        Me.chkDoorControlForSignOut4.TabIndex = 69
        Me.chkDoorControlForSignOut4.Text = "Visitor Signs Out"
        '
        'chkDoorControlAfterGuestLogin4
        '
        Me.chkDoorControlAfterGuestLogin4.AutoSize = True
        Me.chkDoorControlAfterGuestLogin4.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.chkDoorControlAfterGuestLogin4.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.chkDoorControlAfterGuestLogin4.Checked = False
        Me.chkDoorControlAfterGuestLogin4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkDoorControlAfterGuestLogin4.Location = New System.Drawing.Point(226, 49)
        Me.chkDoorControlAfterGuestLogin4.Margin = New System.Windows.Forms.Padding(0)
        Me.chkDoorControlAfterGuestLogin4.MaximumSize = New System.Drawing.Size(300, 24)
        Me.chkDoorControlAfterGuestLogin4.MinimumSize = New System.Drawing.Size(96, 12)
        Me.chkDoorControlAfterGuestLogin4.Name = "chkDoorControlAfterGuestLogin4"
        Me.chkDoorControlAfterGuestLogin4.Size = New System.Drawing.Size(192, 15)
        Me.chkDoorControlAfterGuestLogin4.TabIndex = 67
        Me.chkDoorControlAfterGuestLogin4.Text = "Successful Visitor Sign-In"
        '
        'chkDoorControlAllowPreRegVisitors4
        '
        Me.chkDoorControlAllowPreRegVisitors4.AutoSize = True
        Me.chkDoorControlAllowPreRegVisitors4.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.chkDoorControlAllowPreRegVisitors4.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.chkDoorControlAllowPreRegVisitors4.Checked = False
        Me.chkDoorControlAllowPreRegVisitors4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkDoorControlAllowPreRegVisitors4.Location = New System.Drawing.Point(247, 65)
        Me.chkDoorControlAllowPreRegVisitors4.Margin = New System.Windows.Forms.Padding(0)
        Me.chkDoorControlAllowPreRegVisitors4.MaximumSize = New System.Drawing.Size(300, 24)
        Me.chkDoorControlAllowPreRegVisitors4.MinimumSize = New System.Drawing.Size(96, 12)
        Me.chkDoorControlAllowPreRegVisitors4.Name = "chkDoorControlAllowPreRegVisitors4"
        Me.chkDoorControlAllowPreRegVisitors4.Size = New System.Drawing.Size(205, 15)
        Me.chkDoorControlAllowPreRegVisitors4.TabIndex = 61
        Me.chkDoorControlAllowPreRegVisitors4.Text = "Only Pre-Registered Visitors"
        '
        'lblRelayDeviceD
        '
        Me.lblRelayDeviceD.AutoSize = True
        Me.lblRelayDeviceD.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblRelayDeviceD.Location = New System.Drawing.Point(1, 6)
        Me.lblRelayDeviceD.MaximumSize = New System.Drawing.Size(112, 14)
        Me.lblRelayDeviceD.MinimumSize = New System.Drawing.Size(112, 14)
        Me.lblRelayDeviceD.Name = "lblRelayDeviceD"
        Me.lblRelayDeviceD.Size = New System.Drawing.Size(112, 14)
        Me.lblRelayDeviceD.TabIndex = 68
        Me.lblRelayDeviceD.Text = "Active relay device"
        Me.lblRelayDeviceD.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'numRelayPort4
        '
        Me.numRelayPort4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.numRelayPort4.Location = New System.Drawing.Point(116, 19)
        Me.numRelayPort4.Name = "numRelayPort4"
        Me.numRelayPort4.Size = New System.Drawing.Size(45, 20)
        Me.numRelayPort4.TabIndex = 65
        Me.numRelayPort4.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'lblRelayPortD
        '
        Me.lblRelayPortD.AutoSize = True
        Me.lblRelayPortD.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblRelayPortD.Location = New System.Drawing.Point(10, 21)
        Me.lblRelayPortD.MaximumSize = New System.Drawing.Size(103, 14)
        Me.lblRelayPortD.MinimumSize = New System.Drawing.Size(103, 14)
        Me.lblRelayPortD.Name = "lblRelayPortD"
        Me.lblRelayPortD.Size = New System.Drawing.Size(103, 14)
        Me.lblRelayPortD.TabIndex = 62
        Me.lblRelayPortD.Text = "Relay port"
        Me.lblRelayPortD.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'cbRelayDevice4
        '
        Me.cbRelayDevice4.DisplayMember = "IOTDeviceName"
        Me.cbRelayDevice4.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbRelayDevice4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbRelayDevice4.FormattingEnabled = True
        Me.cbRelayDevice4.Location = New System.Drawing.Point(116, 5)
        Me.cbRelayDevice4.Name = "cbRelayDevice4"
        Me.cbRelayDevice4.Size = New System.Drawing.Size(95, 21)
        Me.cbRelayDevice4.TabIndex = 60
        Me.cbRelayDevice4.ValueMember = "IOTDeviceSys"
        '
        'lblStatusD
        '
        Me.lblStatusD.AutoSize = True
        Me.lblStatusD.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblStatusD.Location = New System.Drawing.Point(10, 132)
        Me.lblStatusD.MaximumSize = New System.Drawing.Size(103, 14)
        Me.lblStatusD.MinimumSize = New System.Drawing.Size(103, 14)
        Me.lblStatusD.Name = "lblStatusD"
        Me.lblStatusD.Size = New System.Drawing.Size(103, 14)
        Me.lblStatusD.TabIndex = 66
        Me.lblStatusD.Text = "Old Status"
        Me.lblStatusD.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'cbDoorControlStatus4
        '
        Me.cbDoorControlStatus4.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbDoorControlStatus4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbDoorControlStatus4.FormattingEnabled = True
        Me.cbDoorControlStatus4.Location = New System.Drawing.Point(116, 131)
        Me.cbDoorControlStatus4.Name = "cbDoorControlStatus4"
        Me.cbDoorControlStatus4.Size = New System.Drawing.Size(95, 21)
        Me.cbDoorControlStatus4.TabIndex = 64
        '
        'lblOpenTimeD
        '
        Me.lblOpenTimeD.AutoSize = True
        Me.lblOpenTimeD.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblOpenTimeD.Location = New System.Drawing.Point(10, 53)
        Me.lblOpenTimeD.MaximumSize = New System.Drawing.Size(103, 14)
        Me.lblOpenTimeD.MinimumSize = New System.Drawing.Size(103, 14)
        Me.lblOpenTimeD.Name = "lblOpenTimeD"
        Me.lblOpenTimeD.Size = New System.Drawing.Size(103, 14)
        Me.lblOpenTimeD.TabIndex = 57
        Me.lblOpenTimeD.Text = "Open time"
        Me.lblOpenTimeD.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblGroupD
        '
        Me.lblGroupD.AutoSize = True
        Me.lblGroupD.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblGroupD.Location = New System.Drawing.Point(10, 115)
        Me.lblGroupD.MaximumSize = New System.Drawing.Size(103, 14)
        Me.lblGroupD.MinimumSize = New System.Drawing.Size(103, 14)
        Me.lblGroupD.Name = "lblGroupD"
        Me.lblGroupD.Size = New System.Drawing.Size(103, 14)
        Me.lblGroupD.TabIndex = 63
        Me.lblGroupD.Text = "One Group"
        Me.lblGroupD.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'cmbGroups4
        '
        Me.cmbGroups4.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbGroups4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbGroups4.FormattingEnabled = True
        Me.cmbGroups4.Location = New System.Drawing.Point(116, 115)
        Me.cmbGroups4.Name = "cmbGroups4"
        Me.cmbGroups4.Size = New System.Drawing.Size(95, 21)
        Me.cmbGroups4.TabIndex = 56
        '
        'lblLimitD
        '
        Me.lblLimitD.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLimitD.Location = New System.Drawing.Point(10, 102)
        Me.lblLimitD.MaximumSize = New System.Drawing.Size(103, 14)
        Me.lblLimitD.MinimumSize = New System.Drawing.Size(103, 14)
        Me.lblLimitD.Name = "lblLimitD"
        Me.lblLimitD.Size = New System.Drawing.Size(103, 14)
        Me.lblLimitD.TabIndex = 59
        Me.lblLimitD.Text = "Limit access to"
        Me.lblLimitD.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'accessRulePanelD
        '
        Me.accessRulePanelD.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.accessRulePanelD.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.accessRulePanelD.Location = New System.Drawing.Point(221, 42)
        Me.accessRulePanelD.Name = "accessRulePanelD"
        Me.accessRulePanelD.Size = New System.Drawing.Size(204, 108)
        Me.accessRulePanelD.TabIndex = 96
        '
        'TabScreenLocking
        '
        Me.TabScreenLocking.BackColor = System.Drawing.Color.White
        Me.TabScreenLocking.Controls.Add(Me.cmbScreenLockingUnlockSeqKey)
        Me.TabScreenLocking.Controls.Add(Me.chkScreenLockingUnlockSeqShift)
        Me.TabScreenLocking.Controls.Add(Me.chkScreenLockingUnlockSeqAlt)
        Me.TabScreenLocking.Controls.Add(Me.chkScreenLockingUnlockSeqCtrl)
        Me.TabScreenLocking.Controls.Add(Me.txtScreenLockingTimeout)
        Me.TabScreenLocking.Controls.Add(Me.chkScreenLockingUponUnlockScreenUseAuthUserForAuditTrail)
        Me.TabScreenLocking.Controls.Add(Me.chkScreenLockingShowOnStartup)
        Me.TabScreenLocking.Controls.Add(Me.lblScreenLockingUnlockSeq)
        Me.TabScreenLocking.Controls.Add(Me.lblScreenLockingTimeoutSec)
        Me.TabScreenLocking.Controls.Add(Me.lblScreenLockingTimeout)
        Me.TabScreenLocking.Controls.Add(Me.chkScreenLockingEnabled)
        Me.TabScreenLocking.Location = New System.Drawing.Point(4, 21)
        Me.TabScreenLocking.Name = "TabScreenLocking"
        Me.TabScreenLocking.Padding = New System.Windows.Forms.Padding(3)
        Me.TabScreenLocking.Size = New System.Drawing.Size(192, 75)
        Me.TabScreenLocking.TabIndex = 12
        Me.TabScreenLocking.Text = "Screen Locking"
        '
        'cmbScreenLockingUnlockSeqKey
        '
        Me.cmbScreenLockingUnlockSeqKey.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbScreenLockingUnlockSeqKey.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbScreenLockingUnlockSeqKey.FormattingEnabled = True
        Me.cmbScreenLockingUnlockSeqKey.Location = New System.Drawing.Point(324, 97)
        Me.cmbScreenLockingUnlockSeqKey.Name = "cmbScreenLockingUnlockSeqKey"
        Me.cmbScreenLockingUnlockSeqKey.Size = New System.Drawing.Size(73, 21)
        Me.cmbScreenLockingUnlockSeqKey.TabIndex = 7
        '
        'chkScreenLockingUnlockSeqShift
        '
        Me.chkScreenLockingUnlockSeqShift.AutoSize = True
        Me.chkScreenLockingUnlockSeqShift.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.chkScreenLockingUnlockSeqShift.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.chkScreenLockingUnlockSeqShift.Checked = False
        Me.chkScreenLockingUnlockSeqShift.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkScreenLockingUnlockSeqShift.Location = New System.Drawing.Point(243, 97)
        Me.chkScreenLockingUnlockSeqShift.Margin = New System.Windows.Forms.Padding(0)
        Me.chkScreenLockingUnlockSeqShift.MaximumSize = New System.Drawing.Size(200, 24)
        Me.chkScreenLockingUnlockSeqShift.MinimumSize = New System.Drawing.Size(96, 12)
        Me.chkScreenLockingUnlockSeqShift.Name = "chkScreenLockingUnlockSeqShift"
        Me.chkScreenLockingUnlockSeqShift.Size = New System.Drawing.Size(96, 15)
        Me.chkScreenLockingUnlockSeqShift.TabIndex = 6
        Me.chkScreenLockingUnlockSeqShift.Text = "Shift"
        '
        'chkScreenLockingUnlockSeqAlt
        '
        Me.chkScreenLockingUnlockSeqAlt.AutoSize = True
        Me.chkScreenLockingUnlockSeqAlt.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.chkScreenLockingUnlockSeqAlt.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.chkScreenLockingUnlockSeqAlt.Checked = False
        Me.chkScreenLockingUnlockSeqAlt.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkScreenLockingUnlockSeqAlt.Location = New System.Drawing.Point(168, 97)
        Me.chkScreenLockingUnlockSeqAlt.Margin = New System.Windows.Forms.Padding(0)
        Me.chkScreenLockingUnlockSeqAlt.MaximumSize = New System.Drawing.Size(200, 24)
        Me.chkScreenLockingUnlockSeqAlt.MinimumSize = New System.Drawing.Size(96, 12)
        Me.chkScreenLockingUnlockSeqAlt.Name = "chkScreenLockingUnlockSeqAlt"
        Me.chkScreenLockingUnlockSeqAlt.Size = New System.Drawing.Size(96, 15)
        Me.chkScreenLockingUnlockSeqAlt.TabIndex = 5
        Me.chkScreenLockingUnlockSeqAlt.Text = "Alt"
        '
        'chkScreenLockingUnlockSeqCtrl
        '
        Me.chkScreenLockingUnlockSeqCtrl.AutoSize = True
        Me.chkScreenLockingUnlockSeqCtrl.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.chkScreenLockingUnlockSeqCtrl.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.chkScreenLockingUnlockSeqCtrl.Checked = False
        Me.chkScreenLockingUnlockSeqCtrl.Enabled = False
        Me.chkScreenLockingUnlockSeqCtrl.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkScreenLockingUnlockSeqCtrl.Location = New System.Drawing.Point(87, 97)
        Me.chkScreenLockingUnlockSeqCtrl.Margin = New System.Windows.Forms.Padding(0)
        Me.chkScreenLockingUnlockSeqCtrl.MaximumSize = New System.Drawing.Size(200, 24)
    End Sub
End Class
