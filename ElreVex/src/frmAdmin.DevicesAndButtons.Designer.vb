Partial Class frmAdmin
    Inherits ElreVex.frmBase

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer. 
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart7()
        Me.optCom1MagneticStrip.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.optCom1MagneticStrip.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optCom1MagneticStrip.Location = New System.Drawing.Point(3, 39)
        Me.optCom1MagneticStrip.Name = "optCom1MagneticStrip"
        Me.optCom1MagneticStrip.Size = New System.Drawing.Size(73, 18)
        Me.optCom1MagneticStrip.TabIndex = 2
        Me.optCom1MagneticStrip.Text = "Magnetic Strip"
        '
        'optCom1None
        '
        Me.optCom1None.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.optCom1None.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optCom1None.Location = New System.Drawing.Point(3, 24)
        Me.optCom1None.Name = "optCom1None"
        Me.optCom1None.Size = New System.Drawing.Size(73, 18)
        Me.optCom1None.TabIndex = 1
        Me.optCom1None.Text = "None"
        '
        'PanelCommD
        '
        Me.PanelCommD.BackColor = System.Drawing.Color.White
        Me.PanelCommD.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PanelCommD.Controls.Add(Me.cboPorts4)
        Me.PanelCommD.Controls.Add(Me.lblCommD)
        Me.PanelCommD.Controls.Add(Me.optCom4HIDModule)
        Me.PanelCommD.Controls.Add(Me.optCom4PCProx)
        Me.PanelCommD.Controls.Add(Me.optCom4MagneticStrip)
        Me.PanelCommD.Controls.Add(Me.optCom4None)
        Me.PanelCommD.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.PanelCommD.Location = New System.Drawing.Point(320, 19)
        Me.PanelCommD.Name = "PanelCommD"
        Me.PanelCommD.Size = New System.Drawing.Size(96, 90)
        Me.PanelCommD.TabIndex = 7
        '
        'cboPorts4
        '
        Me.cboPorts4.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.cboPorts4.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboPorts4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboPorts4.FormattingEnabled = True
        Me.cboPorts4.Location = New System.Drawing.Point(3, 15)
        Me.cboPorts4.Name = "cboPorts4"
        Me.cboPorts4.Size = New System.Drawing.Size(90, 21)
        Me.cboPorts4.TabIndex = 0
        '
        'lblCommD
        '
        Me.lblCommD.AutoSize = True
        Me.lblCommD.Location = New System.Drawing.Point(3, 4)
        Me.lblCommD.Name = "lblCommD"
        Me.lblCommD.Size = New System.Drawing.Size(47, 13)
        Me.lblCommD.TabIndex = 6
        Me.lblCommD.Text = "COM D"
        '
        'optCom4HIDModule
        '
        Me.optCom4HIDModule.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.optCom4HIDModule.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optCom4HIDModule.Location = New System.Drawing.Point(3, 69)
        Me.optCom4HIDModule.Name = "optCom4HIDModule"
        Me.optCom4HIDModule.Size = New System.Drawing.Size(73, 18)
        Me.optCom4HIDModule.TabIndex = 5
        Me.optCom4HIDModule.Text = "HID Module"
        '
        'optCom4PCProx
        '
        Me.optCom4PCProx.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.optCom4PCProx.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optCom4PCProx.Location = New System.Drawing.Point(3, 54)
        Me.optCom4PCProx.Name = "optCom4PCProx"
        Me.optCom4PCProx.Size = New System.Drawing.Size(73, 18)
        Me.optCom4PCProx.TabIndex = 4
        Me.optCom4PCProx.Text = "PCProx/Barcode/ID"
        '
        'optCom4MagneticStrip
        '
        Me.optCom4MagneticStrip.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.optCom4MagneticStrip.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optCom4MagneticStrip.Location = New System.Drawing.Point(3, 39)
        Me.optCom4MagneticStrip.Name = "optCom4MagneticStrip"
        Me.optCom4MagneticStrip.Size = New System.Drawing.Size(73, 18)
        Me.optCom4MagneticStrip.TabIndex = 2
        Me.optCom4MagneticStrip.Text = "Magnetic Strip"
        '
        'optCom4None
        '
        Me.optCom4None.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.optCom4None.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optCom4None.Location = New System.Drawing.Point(3, 24)
        Me.optCom4None.Name = "optCom4None"
        Me.optCom4None.Size = New System.Drawing.Size(73, 18)
        Me.optCom4None.TabIndex = 1
        Me.optCom4None.Text = "None"
        '
        'nudQuickMessageDelay
        '
        Me.nudQuickMessageDelay.BackColor = System.Drawing.SystemColors.Window
        Me.nudQuickMessageDelay.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.nudQuickMessageDelay.DecimalPlaces = 1
        Me.nudQuickMessageDelay.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.nudQuickMessageDelay.Increment = New Decimal(New Integer() {1, 0, 0, 65536})
        Me.nudQuickMessageDelay.Location = New System.Drawing.Point(276, 176)
        Me.nudQuickMessageDelay.MaximumSize = New System.Drawing.Size(45, 0)
        Me.nudQuickMessageDelay.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.nudQuickMessageDelay.MinimumSize = New System.Drawing.Size(45, 0)
        Me.nudQuickMessageDelay.Name = "nudQuickMessageDelay"
        Me.nudQuickMessageDelay.Size = New System.Drawing.Size(45, 20)
        Me.nudQuickMessageDelay.TabIndex = 9
        Me.nudQuickMessageDelay.Value = New Decimal(New Integer() {2, 0, 0, 0})
        '
        'lblMessageDelay
        '
        Me.lblMessageDelay.AutoSize = True
        Me.lblMessageDelay.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMessageDelay.Location = New System.Drawing.Point(186, 178)
        Me.lblMessageDelay.MaximumSize = New System.Drawing.Size(87, 14)
        Me.lblMessageDelay.MinimumSize = New System.Drawing.Size(87, 14)
        Me.lblMessageDelay.Name = "lblMessageDelay"
        Me.lblMessageDelay.Size = New System.Drawing.Size(87, 14)
        Me.lblMessageDelay.TabIndex = 8
        Me.lblMessageDelay.Text = "Message delay"
        Me.lblMessageDelay.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'chkQuickSignInOut
        '
        Me.chkQuickSignInOut.AutoSize = True
        Me.chkQuickSignInOut.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.chkQuickSignInOut.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.chkQuickSignInOut.Checked = False
        Me.chkQuickSignInOut.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkQuickSignInOut.Location = New System.Drawing.Point(232, 156)
        Me.chkQuickSignInOut.Margin = New System.Windows.Forms.Padding(0)
        Me.chkQuickSignInOut.MaximumSize = New System.Drawing.Size(200, 24)
        Me.chkQuickSignInOut.MinimumSize = New System.Drawing.Size(96, 12)
        Me.chkQuickSignInOut.Name = "chkQuickSignInOut"
        Me.chkQuickSignInOut.Size = New System.Drawing.Size(150, 15)
        Me.chkQuickSignInOut.TabIndex = 7
        Me.chkQuickSignInOut.Text = "Quick Sign In/Out"
        '
        'chkAssAuthToUnrecognizedCard
        '
        Me.chkAssAuthToUnrecognizedCard.AutoSize = True
        Me.chkAssAuthToUnrecognizedCard.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.chkAssAuthToUnrecognizedCard.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.chkAssAuthToUnrecognizedCard.Checked = False
        Me.chkAssAuthToUnrecognizedCard.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkAssAuthToUnrecognizedCard.Location = New System.Drawing.Point(27, 124)
        Me.chkAssAuthToUnrecognizedCard.Margin = New System.Windows.Forms.Padding(0)
        Me.chkAssAuthToUnrecognizedCard.MaximumSize = New System.Drawing.Size(200, 24)
        Me.chkAssAuthToUnrecognizedCard.MinimumSize = New System.Drawing.Size(96, 12)
        Me.chkAssAuthToUnrecognizedCard.Name = "chkAssAuthToUnrecognizedCard"
        Me.chkAssAuthToUnrecognizedCard.Size = New System.Drawing.Size(200, 15)
        Me.chkAssAuthToUnrecognizedCard.TabIndex = 0
        Me.chkAssAuthToUnrecognizedCard.Text = "Assign unrecognized badge"
        '
        'PanelCommB
        '
        Me.PanelCommB.BackColor = System.Drawing.Color.White
        Me.PanelCommB.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PanelCommB.Controls.Add(Me.cboPorts2)
        Me.PanelCommB.Controls.Add(Me.lblCommB)
        Me.PanelCommB.Controls.Add(Me.optCom2HIDModule)
        Me.PanelCommB.Controls.Add(Me.optCom2PCProx)
        Me.PanelCommB.Controls.Add(Me.optCom2MagneticStrip)
        Me.PanelCommB.Controls.Add(Me.optCom2None)
        Me.PanelCommB.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.PanelCommB.Location = New System.Drawing.Point(112, 19)
        Me.PanelCommB.Name = "PanelCommB"
        Me.PanelCommB.Size = New System.Drawing.Size(96, 90)
        Me.PanelCommB.TabIndex = 6
        '
        'cboPorts2
        '
        Me.cboPorts2.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.cboPorts2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboPorts2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboPorts2.FormattingEnabled = True
        Me.cboPorts2.Location = New System.Drawing.Point(3, 15)
        Me.cboPorts2.Name = "cboPorts2"
        Me.cboPorts2.Size = New System.Drawing.Size(90, 21)
        Me.cboPorts2.TabIndex = 0
        '
        'lblCommB
        '
        Me.lblCommB.AutoSize = True
        Me.lblCommB.Location = New System.Drawing.Point(3, 4)
        Me.lblCommB.Name = "lblCommB"
        Me.lblCommB.Size = New System.Drawing.Size(46, 13)
        Me.lblCommB.TabIndex = 6
        Me.lblCommB.Text = "COM B"
        '
        'optCom2HIDModule
        '
        Me.optCom2HIDModule.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.optCom2HIDModule.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optCom2HIDModule.Location = New System.Drawing.Point(3, 69)
        Me.optCom2HIDModule.Name = "optCom2HIDModule"
        Me.optCom2HIDModule.Size = New System.Drawing.Size(73, 18)
        Me.optCom2HIDModule.TabIndex = 5
        Me.optCom2HIDModule.Text = "HID Module"
        '
        'optCom2PCProx
        '
        Me.optCom2PCProx.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.optCom2PCProx.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optCom2PCProx.Location = New System.Drawing.Point(3, 54)
        Me.optCom2PCProx.Name = "optCom2PCProx"
        Me.optCom2PCProx.Size = New System.Drawing.Size(73, 18)
        Me.optCom2PCProx.TabIndex = 4
        Me.optCom2PCProx.Text = "PCProx/Barcode/ID"
        '
        'optCom2MagneticStrip
        '
        Me.optCom2MagneticStrip.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.optCom2MagneticStrip.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optCom2MagneticStrip.Location = New System.Drawing.Point(3, 39)
        Me.optCom2MagneticStrip.Name = "optCom2MagneticStrip"
        Me.optCom2MagneticStrip.Size = New System.Drawing.Size(73, 18)
        Me.optCom2MagneticStrip.TabIndex = 2
        Me.optCom2MagneticStrip.Text = "Magnetic Strip"
        '
        'optCom2None
        '
        Me.optCom2None.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.optCom2None.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optCom2None.Location = New System.Drawing.Point(3, 24)
        Me.optCom2None.Name = "optCom2None"
        Me.optCom2None.Size = New System.Drawing.Size(73, 18)
        Me.optCom2None.TabIndex = 1
        Me.optCom2None.Text = "None"
        '
        'chkSerialStripLeadingDigit
        '
        Me.chkSerialStripLeadingDigit.AutoSize = True
        Me.chkSerialStripLeadingDigit.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.chkSerialStripLeadingDigit.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.chkSerialStripLeadingDigit.Checked = False
        Me.chkSerialStripLeadingDigit.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkSerialStripLeadingDigit.Location = New System.Drawing.Point(232, 140)
        Me.chkSerialStripLeadingDigit.Margin = New System.Windows.Forms.Padding(0)
        Me.chkSerialStripLeadingDigit.MaximumSize = New System.Drawing.Size(200, 24)
        Me.chkSerialStripLeadingDigit.MinimumSize = New System.Drawing.Size(96, 12)
        Me.chkSerialStripLeadingDigit.Name = "chkSerialStripLeadingDigit"
        Me.chkSerialStripLeadingDigit.Size = New System.Drawing.Size(166, 15)
        Me.chkSerialStripLeadingDigit.TabIndex = 2
        Me.chkSerialStripLeadingDigit.Text = "Remove leading digit"
        '
        'chkReaderDebugMode
        '
        Me.chkReaderDebugMode.AutoSize = True
        Me.chkReaderDebugMode.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.chkReaderDebugMode.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.chkReaderDebugMode.Checked = False
        Me.chkReaderDebugMode.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkReaderDebugMode.Location = New System.Drawing.Point(232, 124)
        Me.chkReaderDebugMode.Margin = New System.Windows.Forms.Padding(0)
        Me.chkReaderDebugMode.MaximumSize = New System.Drawing.Size(200, 24)
        Me.chkReaderDebugMode.MinimumSize = New System.Drawing.Size(96, 12)
        Me.chkReaderDebugMode.Name = "chkReaderDebugMode"
        Me.chkReaderDebugMode.Size = New System.Drawing.Size(169, 15)
        Me.chkReaderDebugMode.TabIndex = 3
        Me.chkReaderDebugMode.Text = "Prompt with badge ID"
        '
        'chkClearBadge
        '
        Me.chkClearBadge.AutoSize = True
        Me.chkClearBadge.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.chkClearBadge.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.chkClearBadge.Checked = False
        Me.chkClearBadge.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkClearBadge.Location = New System.Drawing.Point(27, 140)
        Me.chkClearBadge.Margin = New System.Windows.Forms.Padding(0)
        Me.chkClearBadge.MaximumSize = New System.Drawing.Size(200, 24)
        Me.chkClearBadge.MinimumSize = New System.Drawing.Size(96, 12)
        Me.chkClearBadge.Name = "chkClearBadge"
        Me.chkClearBadge.Size = New System.Drawing.Size(165, 15)
        Me.chkClearBadge.TabIndex = 1
        Me.chkClearBadge.Text = "Allow clearing badge"
        '
        'TabFaceScanner
        '
        Me.TabFaceScanner.Controls.Add(Me.lblIgnoreMultipleScansReceived)
        Me.TabFaceScanner.Controls.Add(Me.chkIgnoreMultipleScansReceived)
        Me.TabFaceScanner.Controls.Add(Me.btnDeleteBiometric)
        Me.TabFaceScanner.Controls.Add(Me.lblDeleteBiometric)
        Me.TabFaceScanner.Controls.Add(Me.txtBiometricToDelete)
        Me.TabFaceScanner.Controls.Add(Me.btnRebootScanner)
        Me.TabFaceScanner.Controls.Add(Me.chkDisableButtonsDuringFaceEnrollment)
        Me.TabFaceScanner.Controls.Add(Me.lblTimeOfFaceSync)
        Me.TabFaceScanner.Controls.Add(Me.dtpFaceSyncTime)
        Me.TabFaceScanner.Controls.Add(Me.chkEnableAutoFaceSync)
        Me.TabFaceScanner.Controls.Add(Me.progBarFaceSync)
        Me.TabFaceScanner.Controls.Add(Me.btnCancelFaceSync)
        Me.TabFaceScanner.Controls.Add(Me.chkUseFaceEnrollmentAsContactPic)
        Me.TabFaceScanner.Controls.Add(Me.lblFaceScannerStatus)
        Me.TabFaceScanner.Controls.Add(Me.btnSyncWithDevice)
        Me.TabFaceScanner.Location = New System.Drawing.Point(4, 21)
        Me.TabFaceScanner.Name = "TabFaceScanner"
        Me.TabFaceScanner.Size = New System.Drawing.Size(192, 75)
        Me.TabFaceScanner.TabIndex = 6
        Me.TabFaceScanner.Text = "Face Scanner"
        Me.TabFaceScanner.UseVisualStyleBackColor = True
        '
        'lblIgnoreMultipleScansReceived
        '
        Me.lblIgnoreMultipleScansReceived.AutoSize = True
        Me.lblIgnoreMultipleScansReceived.Location = New System.Drawing.Point(43, 109)
        Me.lblIgnoreMultipleScansReceived.Name = "lblIgnoreMultipleScansReceived"
        Me.lblIgnoreMultipleScansReceived.Size = New System.Drawing.Size(288, 12)
        Me.lblIgnoreMultipleScansReceived.TabIndex = 41
        Me.lblIgnoreMultipleScansReceived.Text = "If this is No, it will attempt to use the most recent scan."
        '
        'chkIgnoreMultipleScansReceived
        '
        Me.chkIgnoreMultipleScansReceived.AutoSize = True
        Me.chkIgnoreMultipleScansReceived.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.chkIgnoreMultipleScansReceived.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.chkIgnoreMultipleScansReceived.Checked = False
        Me.chkIgnoreMultipleScansReceived.Location = New System.Drawing.Point(27, 92)
        Me.chkIgnoreMultipleScansReceived.Margin = New System.Windows.Forms.Padding(0)
        Me.chkIgnoreMultipleScansReceived.MaximumSize = New System.Drawing.Size(225, 24)
        Me.chkIgnoreMultipleScansReceived.MinimumSize = New System.Drawing.Size(96, 12)
        Me.chkIgnoreMultipleScansReceived.Name = "chkIgnoreMultipleScansReceived"
        Me.chkIgnoreMultipleScansReceived.Size = New System.Drawing.Size(225, 14)
        Me.chkIgnoreMultipleScansReceived.TabIndex = 40
        Me.chkIgnoreMultipleScansReceived.Text = "Show Error When Multiple Scans Received"
        '
        'btnDeleteBiometric
        '
        Me.btnDeleteBiometric.BackColor = System.Drawing.Color.LightCoral
        Me.btnDeleteBiometric.Location = New System.Drawing.Point(361, 84)
        Me.btnDeleteBiometric.Name = "btnDeleteBiometric"
        Me.btnDeleteBiometric.Size = New System.Drawing.Size(65, 31)
        Me.btnDeleteBiometric.TabIndex = 39
        Me.btnDeleteBiometric.Text = "Delete"
        Me.btnDeleteBiometric.UseVisualStyleBackColor = False
        '
        'lblDeleteBiometric
        '
        Me.lblDeleteBiometric.AutoSize = True
        Me.lblDeleteBiometric.Location = New System.Drawing.Point(250, 75)
        Me.lblDeleteBiometric.Name = "lblDeleteBiometric"
        Me.lblDeleteBiometric.Size = New System.Drawing.Size(184, 12)
        Me.lblDeleteBiometric.TabIndex = 38
        Me.lblDeleteBiometric.Text = "Enter BiometricID of user to delete:"
        '
        'txtBiometricToDelete
        '
        Me.txtBiometricToDelete.Location = New System.Drawing.Point(252, 90)
        Me.txtBiometricToDelete.Name = "txtBiometricToDelete"
        Me.txtBiometricToDelete.Size = New System.Drawing.Size(100, 18)
        Me.txtBiometricToDelete.TabIndex = 37
        '
        'btnRebootScanner
        '
        Me.btnRebootScanner.BackColor = System.Drawing.Color.OrangeRed
        Me.btnRebootScanner.Location = New System.Drawing.Point(303, 24)
        Me.btnRebootScanner.Name = "btnRebootScanner"
        Me.btnRebootScanner.Size = New System.Drawing.Size(97, 31)
        Me.btnRebootScanner.TabIndex = 36
        Me.btnRebootScanner.Text = "Reboot Scanner"
        Me.btnRebootScanner.UseVisualStyleBackColor = False
        '
        'chkDisableButtonsDuringFaceEnrollment
        '
        Me.chkDisableButtonsDuringFaceEnrollment.AutoSize = True
        Me.chkDisableButtonsDuringFaceEnrollment.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.chkDisableButtonsDuringFaceEnrollment.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.chkDisableButtonsDuringFaceEnrollment.Checked = False
        Me.chkDisableButtonsDuringFaceEnrollment.Location = New System.Drawing.Point(27, 41)
        Me.chkDisableButtonsDuringFaceEnrollment.Margin = New System.Windows.Forms.Padding(0)
        Me.chkDisableButtonsDuringFaceEnrollment.MaximumSize = New System.Drawing.Size(225, 24)
        Me.chkDisableButtonsDuringFaceEnrollment.MinimumSize = New System.Drawing.Size(112, 12)
        Me.chkDisableButtonsDuringFaceEnrollment.Name = "chkDisableButtonsDuringFaceEnrollment"
        Me.chkDisableButtonsDuringFaceEnrollment.Size = New System.Drawing.Size(225, 14)
        Me.chkDisableButtonsDuringFaceEnrollment.TabIndex = 35
        Me.chkDisableButtonsDuringFaceEnrollment.Text = "Disable Back And Next Buttons During Enrollment"
        '
        'lblTimeOfFaceSync
        '
        Me.lblTimeOfFaceSync.AutoSize = True
        Me.lblTimeOfFaceSync.Location = New System.Drawing.Point(43, 75)
        Me.lblTimeOfFaceSync.Name = "lblTimeOfFaceSync"
        Me.lblTimeOfFaceSync.Size = New System.Drawing.Size(147, 12)
        Me.lblTimeOfFaceSync.TabIndex = 34
        Me.lblTimeOfFaceSync.Text = "Sync at this time every day:"
        '
        'dtpFaceSyncTime
        '
        Me.dtpFaceSyncTime.CustomFormat = "hh:mm tt"
        Me.dtpFaceSyncTime.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtpFaceSyncTime.Location = New System.Drawing.Point(117, 74)
        Me.dtpFaceSyncTime.Name = "dtpFaceSyncTime"
        Me.dtpFaceSyncTime.ShowUpDown = True
        Me.dtpFaceSyncTime.Size = New System.Drawing.Size(40, 18)
        Me.dtpFaceSyncTime.TabIndex = 33
        Me.dtpFaceSyncTime.Value = New Date(2023, 1, 23, 1, 0, 0, 0)
        '
        'chkEnableAutoFaceSync
        '
        Me.chkEnableAutoFaceSync.AutoSize = True
        Me.chkEnableAutoFaceSync.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.chkEnableAutoFaceSync.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.chkEnableAutoFaceSync.Checked = False
        Me.chkEnableAutoFaceSync.Location = New System.Drawing.Point(27, 58)
        Me.chkEnableAutoFaceSync.Margin = New System.Windows.Forms.Padding(0)
        Me.chkEnableAutoFaceSync.MaximumSize = New System.Drawing.Size(225, 24)
        Me.chkEnableAutoFaceSync.MinimumSize = New System.Drawing.Size(96, 12)
        Me.chkEnableAutoFaceSync.Name = "chkEnableAutoFaceSync"
        Me.chkEnableAutoFaceSync.Size = New System.Drawing.Size(190, 14)
        Me.chkEnableAutoFaceSync.TabIndex = 5
        Me.chkEnableAutoFaceSync.Text = "Enable Automatic Face Sync"
        '
        'progBarFaceSync
        '
        Me.progBarFaceSync.Location = New System.Drawing.Point(25, 180)
        Me.progBarFaceSync.Name = "progBarFaceSync"
        Me.progBarFaceSync.Size = New System.Drawing.Size(227, 23)
        Me.progBarFaceSync.TabIndex = 4
        Me.progBarFaceSync.Visible = False
        '
        'btnCancelFaceSync
        '
        Me.btnCancelFaceSync.BackColor = System.Drawing.Color.PaleVioletRed
        Me.btnCancelFaceSync.Location = New System.Drawing.Point(163, 126)
        Me.btnCancelFaceSync.Name = "btnCancelFaceSync"
        Me.btnCancelFaceSync.Size = New System.Drawing.Size(89, 31)
        Me.btnCancelFaceSync.TabIndex = 3
        Me.btnCancelFaceSync.Text = "Cancel"
        Me.btnCancelFaceSync.UseVisualStyleBackColor = False
        Me.btnCancelFaceSync.Visible = False
        '
        'chkUseFaceEnrollmentAsContactPic
        '
        Me.chkUseFaceEnrollmentAsContactPic.AutoSize = True
        Me.chkUseFaceEnrollmentAsContactPic.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.chkUseFaceEnrollmentAsContactPic.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.chkUseFaceEnrollmentAsContactPic.Checked = False
        Me.chkUseFaceEnrollmentAsContactPic.Location = New System.Drawing.Point(27, 24)
        Me.chkUseFaceEnrollmentAsContactPic.Margin = New System.Windows.Forms.Padding(0)
        Me.chkUseFaceEnrollmentAsContactPic.MaximumSize = New System.Drawing.Size(225, 24)
        Me.chkUseFaceEnrollmentAsContactPic.MinimumSize = New System.Drawing.Size(96, 12)
        Me.chkUseFaceEnrollmentAsContactPic.Name = "chkUseFaceEnrollmentAsContactPic"
        Me.chkUseFaceEnrollmentAsContactPic.Size = New System.Drawing.Size(225, 14)
        Me.chkUseFaceEnrollmentAsContactPic.TabIndex = 2
        Me.chkUseFaceEnrollmentAsContactPic.Text = "Save Scanned Image As Contact Pic"
        '
        'lblFaceScannerStatus
        '
        Me.lblFaceScannerStatus.AutoSize = True
        Me.lblFaceScannerStatus.Location = New System.Drawing.Point(25, 164)
        Me.lblFaceScannerStatus.Name = "lblFaceScannerStatus"
        Me.lblFaceScannerStatus.Size = New System.Drawing.Size(116, 12)
        Me.lblFaceScannerStatus.TabIndex = 1
        Me.lblFaceScannerStatus.Text = "lblFaceScannerStatus"
        '
        'btnSyncWithDevice
        '
        Me.btnSyncWithDevice.BackColor = System.Drawing.Color.FromArgb(CType(CType(21, Byte), Integer), CType(CType(154, Byte), Integer), CType(CType(237, Byte), Integer))
        Me.btnSyncWithDevice.Location = New System.Drawing.Point(25, 126)
        Me.btnSyncWithDevice.Name = "btnSyncWithDevice"
        Me.btnSyncWithDevice.Size = New System.Drawing.Size(132, 31)
        Me.btnSyncWithDevice.TabIndex = 0
        Me.btnSyncWithDevice.Text = "Sync Enrollment Data"
        Me.btnSyncWithDevice.UseVisualStyleBackColor = False
        '
        'tabCamera
        '
        Me.tabCamera.BackColor = System.Drawing.Color.White
        Me.tabCamera.Controls.Add(Me.lblSecBetweenPics)
        Me.tabCamera.Controls.Add(Me.btnBrowseWebcamFolder)
        Me.tabCamera.Controls.Add(Me.txtWebcamFolderLocation)
        Me.tabCamera.Controls.Add(Me.lblSaveFolder)
        Me.tabCamera.Controls.Add(Me.cmbWebcam)
        Me.tabCamera.Controls.Add(Me.numTimeBetweenPics)
        Me.tabCamera.Controls.Add(Me.lblTimeBetweenPics)
        Me.tabCamera.Controls.Add(Me.numNumberOfPics)
        Me.tabCamera.Controls.Add(Me.chkTakePicturesAfterLogin)
        Me.tabCamera.Controls.Add(Me.chkTakePictureAtLoginEnd)
        Me.tabCamera.Controls.Add(Me.chkTakePictureAtLoginBeginning)
        Me.tabCamera.Controls.Add(Me.lblCameraSelect)
        Me.tabCamera.Controls.Add(Me.lblNumberOfPics)
        Me.tabCamera.Location = New System.Drawing.Point(4, 21)
        Me.tabCamera.Name = "tabCamera"
        Me.tabCamera.Padding = New System.Windows.Forms.Padding(3)
        Me.tabCamera.Size = New System.Drawing.Size(192, 75)
        Me.tabCamera.TabIndex = 17
        Me.tabCamera.Text = "Camera"
        '
        'lblSecBetweenPics
        '
        Me.lblSecBetweenPics.AutoSize = True
        Me.lblSecBetweenPics.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSecBetweenPics.Location = New System.Drawing.Point(211, 117)
        Me.lblSecBetweenPics.Name = "lblSecBetweenPics"
        Me.lblSecBetweenPics.Size = New System.Drawing.Size(27, 13)
        Me.lblSecBetweenPics.TabIndex = 16
        Me.lblSecBetweenPics.Text = "sec"
        '
        'btnBrowseWebcamFolder
        '
        Me.btnBrowseWebcamFolder.BackColor = System.Drawing.Color.FromArgb(CType(CType(8, Byte), Integer), CType(CType(65, Byte), Integer), CType(CType(120, Byte), Integer))
        Me.btnBrowseWebcamFolder.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.btnBrowseWebcamFolder.FlatAppearance.BorderSize = 0
        Me.btnBrowseWebcamFolder.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnBrowseWebcamFolder.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnBrowseWebcamFolder.ForeColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.btnBrowseWebcamFolder.Location = New System.Drawing.Point(345, 134)
        Me.btnBrowseWebcamFolder.MaximumSize = New System.Drawing.Size(55, 15)
        Me.btnBrowseWebcamFolder.MinimumSize = New System.Drawing.Size(55, 15)
        Me.btnBrowseWebcamFolder.Name = "btnBrowseWebcamFolder"
        Me.btnBrowseWebcamFolder.Padding = New System.Windows.Forms.Padding(0, 0, 0, 1)
        Me.btnBrowseWebcamFolder.Size = New System.Drawing.Size(55, 15)
        Me.btnBrowseWebcamFolder.TabIndex = 15
        Me.btnBrowseWebcamFolder.Text = "Browse"
        Me.btnBrowseWebcamFolder.UseVisualStyleBackColor = False
        '
        'txtWebcamFolderLocation
        '
        Me.txtWebcamFolderLocation.BackColor = System.Drawing.SystemColors.Window
        Me.txtWebcamFolderLocation.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtWebcamFolderLocation.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtWebcamFolderLocation.Location = New System.Drawing.Point(127, 134)
        Me.txtWebcamFolderLocation.Name = "txtWebcamFolderLocation"
        Me.txtWebcamFolderLocation.ReadOnly = True
        Me.txtWebcamFolderLocation.Size = New System.Drawing.Size(210, 20)
        Me.txtWebcamFolderLocation.TabIndex = 13
        '
        'lblSaveFolder
        '
        Me.lblSaveFolder.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSaveFolder.Location = New System.Drawing.Point(47, 135)
        Me.lblSaveFolder.Name = "lblSaveFolder"
        Me.lblSaveFolder.Size = New System.Drawing.Size(79, 23)
        Me.lblSaveFolder.TabIndex = 14
        Me.lblSaveFolder.Text = "Save Folder"
        Me.lblSaveFolder.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'cmbWebcam
        '
        Me.cmbWebcam.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbWebcam.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbWebcam.FormattingEnabled = True
        Me.cmbWebcam.Location = New System.Drawing.Point(115, 32)
        Me.cmbWebcam.Name = "cmbWebcam"
        Me.cmbWebcam.Size = New System.Drawing.Size(105, 21)
        Me.cmbWebcam.TabIndex = 12
        '
        'numTimeBetweenPics
        '
        Me.numTimeBetweenPics.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.numTimeBetweenPics.Location = New System.Drawing.Point(157, 116)
        Me.numTimeBetweenPics.Maximum = New Decimal(New Integer() {5, 0, 0, 0})
        Me.numTimeBetweenPics.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.numTimeBetweenPics.Name = "numTimeBetweenPics"
        Me.numTimeBetweenPics.Size = New System.Drawing.Size(45, 20)
        Me.numTimeBetweenPics.TabIndex = 11
        Me.numTimeBetweenPics.Value = New Decimal(New Integer() {5, 0, 0, 0})
        '
        'lblTimeBetweenPics
        '
        Me.lblTimeBetweenPics.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTimeBetweenPics.Location = New System.Drawing.Point(44, 115)
        Me.lblTimeBetweenPics.MaximumSize = New System.Drawing.Size(112, 18)
        Me.lblTimeBetweenPics.MinimumSize = New System.Drawing.Size(112, 18)
        Me.lblTimeBetweenPics.Name = "lblTimeBetweenPics"
        Me.lblTimeBetweenPics.Size = New System.Drawing.Size(112, 18)
        Me.lblTimeBetweenPics.TabIndex = 10
        Me.lblTimeBetweenPics.Text = "Time Between Pics"
        Me.lblTimeBetweenPics.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'numNumberOfPics
        '
        Me.numNumberOfPics.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.numNumberOfPics.Location = New System.Drawing.Point(157, 100)
        Me.numNumberOfPics.Maximum = New Decimal(New Integer() {5, 0, 0, 0})
        Me.numNumberOfPics.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.numNumberOfPics.Name = "numNumberOfPics"
        Me.numNumberOfPics.Size = New System.Drawing.Size(45, 20)
        Me.numNumberOfPics.TabIndex = 8
        Me.numNumberOfPics.Value = New Decimal(New Integer() {5, 0, 0, 0})
        '
        'chkTakePicturesAfterLogin
        '
        Me.chkTakePicturesAfterLogin.AutoSize = True
        Me.chkTakePicturesAfterLogin.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.chkTakePicturesAfterLogin.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.chkTakePicturesAfterLogin.Checked = False
        Me.chkTakePicturesAfterLogin.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkTakePicturesAfterLogin.Location = New System.Drawing.Point(87, 81)
        Me.chkTakePicturesAfterLogin.Margin = New System.Windows.Forms.Padding(0)
        Me.chkTakePicturesAfterLogin.MaximumSize = New System.Drawing.Size(230, 24)
        Me.chkTakePicturesAfterLogin.MinimumSize = New System.Drawing.Size(96, 12)
        Me.chkTakePicturesAfterLogin.Name = "chkTakePicturesAfterLogin"
        Me.chkTakePicturesAfterLogin.Size = New System.Drawing.Size(217, 15)
        Me.chkTakePicturesAfterLogin.TabIndex = 7
        Me.chkTakePicturesAfterLogin.Text = "Take Auto Pictures after login"
        '
        'chkTakePictureAtLoginEnd
        '
        Me.chkTakePictureAtLoginEnd.AutoSize = True
        Me.chkTakePictureAtLoginEnd.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.chkTakePictureAtLoginEnd.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.chkTakePictureAtLoginEnd.Checked = False
        Me.chkTakePictureAtLoginEnd.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkTakePictureAtLoginEnd.Location = New System.Drawing.Point(87, 49)
        Me.chkTakePictureAtLoginEnd.Margin = New System.Windows.Forms.Padding(0)
        Me.chkTakePictureAtLoginEnd.MaximumSize = New System.Drawing.Size(230, 24)
        Me.chkTakePictureAtLoginEnd.MinimumSize = New System.Drawing.Size(96, 12)
        Me.chkTakePictureAtLoginEnd.Name = "chkTakePictureAtLoginEnd"
        Me.chkTakePictureAtLoginEnd.Size = New System.Drawing.Size(230, 15)
        Me.chkTakePictureAtLoginEnd.TabIndex = 6
        Me.chkTakePictureAtLoginEnd.Text = "Take Auto Picture at end of login"
        '
        'chkTakePictureAtLoginBeginning
        '
        Me.chkTakePictureAtLoginBeginning.AutoSize = True
        Me.chkTakePictureAtLoginBeginning.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.chkTakePictureAtLoginBeginning.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.chkTakePictureAtLoginBeginning.Checked = False
        Me.chkTakePictureAtLoginBeginning.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkTakePictureAtLoginBeginning.Location = New System.Drawing.Point(87, 65)
        Me.chkTakePictureAtLoginBeginning.Margin = New System.Windows.Forms.Padding(0)
        Me.chkTakePictureAtLoginBeginning.MaximumSize = New System.Drawing.Size(255, 24)
        Me.chkTakePictureAtLoginBeginning.MinimumSize = New System.Drawing.Size(96, 12)
        Me.chkTakePictureAtLoginBeginning.Name = "chkTakePictureAtLoginBeginning"
        Me.chkTakePictureAtLoginBeginning.Size = New System.Drawing.Size(255, 15)
        Me.chkTakePictureAtLoginBeginning.TabIndex = 5
        Me.chkTakePictureAtLoginBeginning.Text = "Take Auto Picture at beginning of login"
        '
        'lblCameraSelect
        '
        Me.lblCameraSelect.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCameraSelect.Location = New System.Drawing.Point(44, 27)
        Me.lblCameraSelect.Name = "lblCameraSelect"
        Me.lblCameraSelect.Size = New System.Drawing.Size(66, 18)
        Me.lblCameraSelect.TabIndex = 4
        Me.lblCameraSelect.Text = "Camera"
        Me.lblCameraSelect.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblNumberOfPics
        '
        Me.lblNumberOfPics.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNumberOfPics.Location = New System.Drawing.Point(44, 98)
        Me.lblNumberOfPics.MaximumSize = New System.Drawing.Size(112, 18)
        Me.lblNumberOfPics.MinimumSize = New System.Drawing.Size(112, 18)
        Me.lblNumberOfPics.Name = "lblNumberOfPics"
        Me.lblNumberOfPics.Size = New System.Drawing.Size(112, 18)
        Me.lblNumberOfPics.TabIndex = 9
        Me.lblNumberOfPics.Text = "Number of Pics"
        Me.lblNumberOfPics.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'tabViews
        '
        Me.tabViews.BackColor = System.Drawing.Color.White
        Me.tabViews.Controls.Add(Me.chkHTMLDeveloper)
        Me.tabViews.Controls.Add(Me.cmdDeleteView)
        Me.tabViews.Controls.Add(Me.cmdNewView)
        Me.tabViews.Controls.Add(Me.cmdEditView)
        Me.tabViews.Controls.Add(Me.lstViews)
        Me.tabViews.Location = New System.Drawing.Point(4, 21)
        Me.tabViews.Name = "tabViews"
        Me.tabViews.Size = New System.Drawing.Size(192, 75)
        Me.tabViews.TabIndex = 8
        Me.tabViews.Text = "Views"
        '
        'chkHTMLDeveloper
        '
        Me.chkHTMLDeveloper.AutoSize = True
        Me.chkHTMLDeveloper.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.chkHTMLDeveloper.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.chkHTMLDeveloper.Checked = False
        Me.chkHTMLDeveloper.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkHTMLDeveloper.Location = New System.Drawing.Point(66, 192)
        Me.chkHTMLDeveloper.Margin = New System.Windows.Forms.Padding(0)
        Me.chkHTMLDeveloper.MaximumSize = New System.Drawing.Size(200, 24)
        Me.chkHTMLDeveloper.MinimumSize = New System.Drawing.Size(96, 12)
        Me.chkHTMLDeveloper.Name = "chkHTMLDeveloper"
        Me.chkHTMLDeveloper.Size = New System.Drawing.Size(147, 14)
        Me.chkHTMLDeveloper.TabIndex = 6
        Me.chkHTMLDeveloper.Text = "Enable HTML Debug"
        '
        'cmdDeleteView
        '
        Me.cmdDeleteView.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(28, Byte), Integer), CType(CType(23, Byte), Integer))
        Me.cmdDeleteView.Enabled = False
        Me.cmdDeleteView.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.cmdDeleteView.FlatAppearance.BorderSize = 0
        Me.cmdDeleteView.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdDeleteView.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdDeleteView.ForeColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.cmdDeleteView.Location = New System.Drawing.Point(308, 188)
        Me.cmdDeleteView.Name = "cmdDeleteView"
        Me.cmdDeleteView.Size = New System.Drawing.Size(52, 20)
        Me.cmdDeleteView.TabIndex = 3
        Me.cmdDeleteView.Text = "Delete"
        Me.cmdDeleteView.UseVisualStyleBackColor = False
        '
        'cmdNewView
        '
        Me.cmdNewView.BackColor = System.Drawing.Color.FromArgb(CType(CType(119, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(35, Byte), Integer))
        Me.cmdNewView.Enabled = False
        Me.cmdNewView.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.cmdNewView.FlatAppearance.BorderSize = 0
        Me.cmdNewView.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdNewView.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdNewView.ForeColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.cmdNewView.Location = New System.Drawing.Point(192, 188)
        Me.cmdNewView.Name = "cmdNewView"
        Me.cmdNewView.Size = New System.Drawing.Size(52, 20)
        Me.cmdNewView.TabIndex = 1
        Me.cmdNewView.Text = "New"
        Me.cmdNewView.UseVisualStyleBackColor = False
        '
        'cmdEditView
        '
        Me.cmdEditView.BackColor = System.Drawing.Color.FromArgb(CType(CType(8, Byte), Integer), CType(CType(65, Byte), Integer), CType(CType(120, Byte), Integer))
        Me.cmdEditView.Enabled = False
        Me.cmdEditView.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.cmdEditView.FlatAppearance.BorderSize = 0
        Me.cmdEditView.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdEditView.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdEditView.ForeColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.cmdEditView.Location = New System.Drawing.Point(250, 188)
        Me.cmdEditView.Name = "cmdEditView"
        Me.cmdEditView.Size = New System.Drawing.Size(52, 20)
        Me.cmdEditView.TabIndex = 2
        Me.cmdEditView.Text = "Edit"
        Me.cmdEditView.UseVisualStyleBackColor = False
        '
        'lstViews
        '
        Me.lstViews.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lstViews.HideSelection = False
        Me.lstViews.Location = New System.Drawing.Point(46, 6)
        Me.lstViews.Name = "lstViews"
        Me.lstViews.OwnerDraw = True
        Me.lstViews.Size = New System.Drawing.Size(369, 179)
        Me.lstViews.TabIndex = 0
        Me.lstViews.UseCompatibleStateImageBehavior = False
        '
        'tabStatusButtons
        '
        Me.tabStatusButtons.BackColor = System.Drawing.Color.White
        Me.tabStatusButtons.Controls.Add(Me.cmdUpStatus)
        Me.tabStatusButtons.Controls.Add(Me.cmdDownStatus)
        Me.tabStatusButtons.Controls.Add(Me.cmdDeleteStatusButton)
        Me.tabStatusButtons.Controls.Add(Me.cmdNewStatusButton)
        Me.tabStatusButtons.Controls.Add(Me.cmdEditStatusButton)
        Me.tabStatusButtons.Controls.Add(Me.lstStatusButtons)
        Me.tabStatusButtons.Location = New System.Drawing.Point(4, 21)
        Me.tabStatusButtons.Name = "tabStatusButtons"
        Me.tabStatusButtons.Size = New System.Drawing.Size(192, 75)
        Me.tabStatusButtons.TabIndex = 9
        Me.tabStatusButtons.Text = "Status Buttons"
        '
        'cmdUpStatus
        '
        Me.cmdUpStatus.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.cmdUpStatus.BackColor = System.Drawing.Color.FromArgb(CType(CType(8, Byte), Integer), CType(CType(65, Byte), Integer), CType(CType(120, Byte), Integer))
        Me.cmdUpStatus.Enabled = False
        Me.cmdUpStatus.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.cmdUpStatus.FlatAppearance.BorderSize = 0
        Me.cmdUpStatus.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdUpStatus.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!)
        Me.cmdUpStatus.ForeColor = System.Drawing.Color.White
        Me.cmdUpStatus.Location = New System.Drawing.Point(-181, 67)
        Me.cmdUpStatus.Name = "cmdUpStatus"
        Me.cmdUpStatus.Size = New System.Drawing.Size(52, 20)
        Me.cmdUpStatus.TabIndex = 4
        Me.cmdUpStatus.Text = "Up"
        Me.cmdUpStatus.UseVisualStyleBackColor = False
        '
        'cmdDownStatus
        '
        Me.cmdDownStatus.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.cmdDownStatus.BackColor = System.Drawing.Color.FromArgb(CType(CType(8, Byte), Integer), CType(CType(65, Byte), Integer), CType(CType(120, Byte), Integer))
        Me.cmdDownStatus.Enabled = False
        Me.cmdDownStatus.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.cmdDownStatus.FlatAppearance.BorderSize = 0
        Me.cmdDownStatus.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdDownStatus.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdDownStatus.ForeColor = System.Drawing.Color.White
        Me.cmdDownStatus.Location = New System.Drawing.Point(-38, 127)
        Me.cmdDownStatus.Name = "cmdDownStatus"
        Me.cmdDownStatus.Size = New System.Drawing.Size(52, 20)
        Me.cmdDownStatus.TabIndex = 5
        Me.cmdDownStatus.Text = "Down"
        Me.cmdDownStatus.UseVisualStyleBackColor = False
        '
        'cmdDeleteStatusButton
        '
        Me.cmdDeleteStatusButton.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.cmdDeleteStatusButton.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(28, Byte), Integer), CType(CType(23, Byte), Integer))
        Me.cmdDeleteStatusButton.Enabled = False
        Me.cmdDeleteStatusButton.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.cmdDeleteStatusButton.FlatAppearance.BorderSize = 0
        Me.cmdDeleteStatusButton.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdDeleteStatusButton.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdDeleteStatusButton.ForeColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.cmdDeleteStatusButton.Location = New System.Drawing.Point(183, 127)
        Me.cmdDeleteStatusButton.Name = "cmdDeleteStatusButton"
        Me.cmdDeleteStatusButton.Size = New System.Drawing.Size(52, 20)
        Me.cmdDeleteStatusButton.TabIndex = 3
        Me.cmdDeleteStatusButton.Text = "Delete"
        Me.cmdDeleteStatusButton.UseVisualStyleBackColor = False
        '
        'cmdNewStatusButton
        '
        Me.cmdNewStatusButton.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.cmdNewStatusButton.BackColor = System.Drawing.Color.FromArgb(CType(CType(119, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(35, Byte), Integer))
        Me.cmdNewStatusButton.Enabled = False
        Me.cmdNewStatusButton.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.cmdNewStatusButton.FlatAppearance.BorderSize = 0
        Me.cmdNewStatusButton.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdNewStatusButton.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdNewStatusButton.ForeColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.cmdNewStatusButton.Location = New System.Drawing.Point(67, 127)
        Me.cmdNewStatusButton.Name = "cmdNewStatusButton"
        Me.cmdNewStatusButton.Size = New System.Drawing.Size(52, 20)
        Me.cmdNewStatusButton.TabIndex = 1
        Me.cmdNewStatusButton.Text = "New"
        Me.cmdNewStatusButton.UseVisualStyleBackColor = False
        '
        'cmdEditStatusButton
        '
        Me.cmdEditStatusButton.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.cmdEditStatusButton.BackColor = System.Drawing.Color.FromArgb(CType(CType(8, Byte), Integer), CType(CType(65, Byte), Integer), CType(CType(120, Byte), Integer))
        Me.cmdEditStatusButton.Enabled = False
        Me.cmdEditStatusButton.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.cmdEditStatusButton.FlatAppearance.BorderSize = 0
        Me.cmdEditStatusButton.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdEditStatusButton.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdEditStatusButton.ForeColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.cmdEditStatusButton.Location = New System.Drawing.Point(125, 127)
        Me.cmdEditStatusButton.Name = "cmdEditStatusButton"
        Me.cmdEditStatusButton.Size = New System.Drawing.Size(52, 20)
        Me.cmdEditStatusButton.TabIndex = 2
        Me.cmdEditStatusButton.Text = "Edit"
        Me.cmdEditStatusButton.UseVisualStyleBackColor = False
        '
        'lstStatusButtons
        '
        Me.lstStatusButtons.HideSelection = False
        Me.lstStatusButtons.Location = New System.Drawing.Point(46, 6)
        Me.lstStatusButtons.Name = "lstStatusButtons"
        Me.lstStatusButtons.OwnerDraw = True
        Me.lstStatusButtons.Size = New System.Drawing.Size(369, 179)
        Me.lstStatusButtons.TabIndex = 0
        Me.lstStatusButtons.UseCompatibleStateImageBehavior = False
        '
        'tabReturningButtons
        '
        Me.tabReturningButtons.BackColor = System.Drawing.Color.White
        Me.tabReturningButtons.Controls.Add(Me.cmdUpReturning)
        Me.tabReturningButtons.Controls.Add(Me.cmdDownReturning)
        Me.tabReturningButtons.Controls.Add(Me.cmdDeleteReturningButton)
        Me.tabReturningButtons.Controls.Add(Me.cmdNewReturningButton)
        Me.tabReturningButtons.Controls.Add(Me.cmdEditReturningButton)
        Me.tabReturningButtons.Controls.Add(Me.lstReturningButtons)
        Me.tabReturningButtons.Location = New System.Drawing.Point(4, 21)
        Me.tabReturningButtons.Name = "tabReturningButtons"
        Me.tabReturningButtons.Size = New System.Drawing.Size(192, 75)
        Me.tabReturningButtons.TabIndex = 10
        Me.tabReturningButtons.Text = "Returning Buttons"
        '
        'cmdUpReturning
        '
        Me.cmdUpReturning.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.cmdUpReturning.BackColor = System.Drawing.Color.FromArgb(CType(CType(8, Byte), Integer), CType(CType(65, Byte), Integer), CType(CType(120, Byte), Integer))
        Me.cmdUpReturning.Enabled = False
        Me.cmdUpReturning.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.cmdUpReturning.FlatAppearance.BorderSize = 0
        Me.cmdUpReturning.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdUpReturning.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!)
        Me.cmdUpReturning.ForeColor = System.Drawing.Color.White
        Me.cmdUpReturning.Location = New System.Drawing.Point(-181, 67)
        Me.cmdUpReturning.Name = "cmdUpReturning"
        Me.cmdUpReturning.Size = New System.Drawing.Size(52, 20)
        Me.cmdUpReturning.TabIndex = 4
        Me.cmdUpReturning.Text = "Up"
        Me.cmdUpReturning.UseVisualStyleBackColor = False
        '
        'cmdDownReturning
        '
        Me.cmdDownReturning.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.cmdDownReturning.BackColor = System.Drawing.Color.FromArgb(CType(CType(8, Byte), Integer), CType(CType(65, Byte), Integer), CType(CType(120, Byte), Integer))
        Me.cmdDownReturning.Enabled = False
        Me.cmdDownReturning.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.cmdDownReturning.FlatAppearance.BorderSize = 0
        Me.cmdDownReturning.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdDownReturning.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdDownReturning.ForeColor = System.Drawing.Color.White
        Me.cmdDownReturning.Location = New System.Drawing.Point(-38, 127)
        Me.cmdDownReturning.Name = "cmdDownReturning"
        Me.cmdDownReturning.Size = New System.Drawing.Size(52, 20)
        Me.cmdDownReturning.TabIndex = 5
        Me.cmdDownReturning.Text = "Down"
        Me.cmdDownReturning.UseVisualStyleBackColor = False
        '
        'cmdDeleteReturningButton
        '
        Me.cmdDeleteReturningButton.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.cmdDeleteReturningButton.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(28, Byte), Integer), CType(CType(23, Byte), Integer))
        Me.cmdDeleteReturningButton.Enabled = False
        Me.cmdDeleteReturningButton.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.cmdDeleteReturningButton.FlatAppearance.BorderSize = 0
        Me.cmdDeleteReturningButton.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdDeleteReturningButton.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdDeleteReturningButton.ForeColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.cmdDeleteReturningButton.Location = New System.Drawing.Point(183, 127)
        Me.cmdDeleteReturningButton.Name = "cmdDeleteReturningButton"
        Me.cmdDeleteReturningButton.Size = New System.Drawing.Size(52, 20)
        Me.cmdDeleteReturningButton.TabIndex = 3
        Me.cmdDeleteReturningButton.Text = "Delete"
        Me.cmdDeleteReturningButton.UseVisualStyleBackColor = False
        '
        'cmdNewReturningButton
        '
        Me.cmdNewReturningButton.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.cmdNewReturningButton.BackColor = System.Drawing.Color.FromArgb(CType(CType(119, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(35, Byte), Integer))
        Me.cmdNewReturningButton.Enabled = False
        Me.cmdNewReturningButton.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.cmdNewReturningButton.FlatAppearance.BorderSize = 0
        Me.cmdNewReturningButton.FlatStyle = System.Windows.Forms.FlatStyle.Flat
    End Sub

End Class
