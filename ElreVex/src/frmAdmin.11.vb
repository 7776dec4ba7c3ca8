Imports System.IO.Ports
Imports HelperLibrary.Utility
Imports System.ComponentModel
Imports Sytaria.Utility
Imports Sytaria.UtilityClient
Imports System.ServiceModel
Imports TwainDotNet
Imports System.Drawing.Imaging
Imports ElreVex.IDCardScanner

Partial Public Class frmAdmin
    Inherits frmBase
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponentPart2()
        '
        'txtComment
        '
        Me.txtComment.Size = New System.Drawing.Size(295, 20)
        Me.txtComment.TabIndex = 0
        Me.txtComment.Text = "Kiosk Punch"
        '
        'lblComment
        '
        Me.lblComment.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.lblComment.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.lblComment.Location = New System.Drawing.Point(3, 3)
        Me.lblComment.Name = "lblComment"
        Me.lblComment.Size = New System.Drawing.Size(304, 13)
        Me.lblComment.TabIndex = 16
        Me.lblComment.Text = "Comment to be Added with each Status Change:"
        '
        'chkShowLastUpdatedInLoggedIn
        '
        Me.chkShowLastUpdatedInLoggedIn.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.chkShowLastUpdatedInLoggedIn.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.chkShowLastUpdatedInLoggedIn.Location = New System.Drawing.Point(3, 102)
        Me.chkShowLastUpdatedInLoggedIn.Name = "chkShowLastUpdatedInLoggedIn"
        Me.chkShowLastUpdatedInLoggedIn.Size = New System.Drawing.Size(146, 16)
        Me.chkShowLastUpdatedInLoggedIn.TabIndex = 5
        Me.chkShowLastUpdatedInLoggedIn.Text = "Show Last Updated when Changing Status"
        '
        'chkShowCommentInLoggedIn
        '
        Me.chkShowCommentInLoggedIn.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.chkShowCommentInLoggedIn.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.chkShowCommentInLoggedIn.Location = New System.Drawing.Point(3, 86)
        Me.chkShowCommentInLoggedIn.Name = "chkShowCommentInLoggedIn"
        Me.chkShowCommentInLoggedIn.Size = New System.Drawing.Size(148, 16)
        Me.chkShowCommentInLoggedIn.TabIndex = 4
        Me.chkShowCommentInLoggedIn.Text = "Show Existing Comment when Changing Status "
        '
        'tabComms
        '
        Me.tabComms.BackColor = System.Drawing.Color.White
        Me.tabComms.Controls.Add(Me.nudQuickMessageDelay)
        Me.tabComms.Controls.Add(Me.Label12)
        Me.tabComms.Controls.Add(Me.chkQuickSignInOut)
        Me.tabComms.Controls.Add(Me.chkAssAuthToUnrecognizedCard)
        Me.tabComms.Controls.Add(Me.cmdAssignCard)
        Me.tabComms.Controls.Add(Me.Panel1)
        Me.tabComms.Controls.Add(Me.Panel2)
        Me.tabComms.Controls.Add(Me.chkSerialStripLeadingDigit)
        Me.tabComms.Controls.Add(Me.chkReaderDebugMode)
        Me.tabComms.Controls.Add(Me.chkClearBadge)
        Me.tabComms.Location = New System.Drawing.Point(4, 22)
        Me.tabComms.Name = "tabComms"
        Me.tabComms.Size = New System.Drawing.Size(311, 165)
        Me.tabComms.TabIndex = 3
        Me.tabComms.Text = "Comms"
        Me.tabComms.UseVisualStyleBackColor = True
        '
        'nudQuickMessageDelay
        '
        Me.nudQuickMessageDelay.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.nudQuickMessageDelay.DecimalPlaces = 1
        Me.nudQuickMessageDelay.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.nudQuickMessageDelay.Increment = New Decimal(New Integer() {1, 0, 0, 65536})
        Me.nudQuickMessageDelay.Location = New System.Drawing.Point(251, 125)
        Me.nudQuickMessageDelay.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.nudQuickMessageDelay.Name = "nudQuickMessageDelay"
        Me.nudQuickMessageDelay.Size = New System.Drawing.Size(60, 21)
        Me.nudQuickMessageDelay.TabIndex = 9
        Me.nudQuickMessageDelay.Value = New Decimal(New Integer() {2, 0, 0, 0})
        '
        'Label12
        '
        Me.Label12.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.Label12.AutoSize = True
        Me.Label12.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.Location = New System.Drawing.Point(167, 127)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(133, 13)
        Me.Label12.TabIndex = 8
        Me.Label12.Text = "Message Delay (seconds):"
        '
        'chkQuickSignInOut
        '
        Me.chkQuickSignInOut.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.chkQuickSignInOut.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.chkQuickSignInOut.Location = New System.Drawing.Point(149, 111)
        Me.chkQuickSignInOut.Name = "chkQuickSignInOut"
        Me.chkQuickSignInOut.Size = New System.Drawing.Size(153, 16)
        Me.chkQuickSignInOut.TabIndex = 7
        Me.chkQuickSignInOut.Text = "Quick Sign In/Out"
        '
        'chkAssAuthToUnrecognizedCard
        '
        Me.chkAssAuthToUnrecognizedCard.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.chkAssAuthToUnrecognizedCard.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.chkAssAuthToUnrecognizedCard.Location = New System.Drawing.Point(9, 111)
        Me.chkAssAuthToUnrecognizedCard.Name = "chkAssAuthToUnrecognizedCard"
        Me.chkAssAuthToUnrecognizedCard.Size = New System.Drawing.Size(283, 15)
        Me.chkAssAuthToUnrecognizedCard.TabIndex = 0
        Me.chkAssAuthToUnrecognizedCard.Text = "Assign authentication with unrecognized badge"
        '
        'cmdAssignCard
        '
        Me.cmdAssignCard.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.cmdAssignCard.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.cmdAssignCard.Location = New System.Drawing.Point(9, 144)
        Me.cmdAssignCard.Name = "cmdAssignCard"
        Me.cmdAssignCard.Size = New System.Drawing.Size(83, 20)
        Me.cmdAssignCard.TabIndex = 4
        Me.cmdAssignCard.Text = "Assign Badge"
        '
        'Panel1
        '
        Me.Panel1.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.Panel1.BackColor = System.Drawing.Color.White
        Me.Panel1.Controls.Add(Me.optCom1HIDModule)
        Me.Panel1.Controls.Add(Me.cboPorts1)
        Me.Panel1.Controls.Add(Me.optCom1PCProx)
        Me.Panel1.Controls.Add(Me.optCom1BioScript)
        Me.Panel1.Controls.Add(Me.optCom1MagneticStrip)
        Me.Panel1.Controls.Add(Me.optComm1None)
        Me.Panel1.Location = New System.Drawing.Point(10, 4)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(125, 106)
        Me.Panel1.TabIndex = 5
        '
        'optCom1HIDModule
        '
        Me.optCom1HIDModule.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.optCom1HIDModule.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.optCom1HIDModule.Location = New System.Drawing.Point(3, 85)
        Me.optCom1HIDModule.Name = "optCom1HIDModule"
        Me.optCom1HIDModule.Size = New System.Drawing.Size(119, 18)
        Me.optCom1HIDModule.TabIndex = 5
        Me.optCom1HIDModule.Text = "HID Module"
        '
        'cboPorts1
        '
        Me.cboPorts1.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.cboPorts1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboPorts1.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.cboPorts1.Location = New System.Drawing.Point(4, 3)
        Me.cboPorts1.Name = "cboPorts1"
        Me.cboPorts1.Size = New System.Drawing.Size(118, 21)
        Me.cboPorts1.TabIndex = 0
        '
        'optCom1PCProx
        '
        Me.optCom1PCProx.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.optCom1PCProx.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.optCom1PCProx.Location = New System.Drawing.Point(3, 70)
        Me.optCom1PCProx.Name = "optCom1PCProx"
        Me.optCom1PCProx.Size = New System.Drawing.Size(119, 18)
        Me.optCom1PCProx.TabIndex = 4
        Me.optCom1PCProx.Text = "PCProx/Barcode/ID"
        '
        'optCom1BioScript
        '
        Me.optCom1BioScript.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.optCom1BioScript.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.optCom1BioScript.Location = New System.Drawing.Point(3, 55)
        Me.optCom1BioScript.Name = "optCom1BioScript"
        Me.optCom1BioScript.Size = New System.Drawing.Size(119, 18)
        Me.optCom1BioScript.TabIndex = 3
        Me.optCom1BioScript.Text = "Fingerprint"
        '
        'optCom1MagneticStrip
        '
        Me.optCom1MagneticStrip.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.optCom1MagneticStrip.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.optCom1MagneticStrip.Location = New System.Drawing.Point(3, 40)
        Me.optCom1MagneticStrip.Name = "optCom1MagneticStrip"
        Me.optCom1MagneticStrip.Size = New System.Drawing.Size(119, 18)
        Me.optCom1MagneticStrip.TabIndex = 2
        Me.optCom1MagneticStrip.Text = "Magnetic Strip"
        '
        'optComm1None
        '
        Me.optComm1None.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.optComm1None.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.optComm1None.Location = New System.Drawing.Point(3, 25)
        Me.optComm1None.Name = "optComm1None"
        Me.optComm1None.Size = New System.Drawing.Size(119, 18)
        Me.optComm1None.TabIndex = 1
        Me.optComm1None.Text = "None"
        '
        'Panel2
        '
        Me.Panel2.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.Panel2.BackColor = System.Drawing.Color.White
        Me.Panel2.Controls.Add(Me.optCom2HIDModule)
        Me.Panel2.Controls.Add(Me.cboPorts2)
        Me.Panel2.Controls.Add(Me.optCom2PCProx)
        Me.Panel2.Controls.Add(Me.optCom2BioScript)
        Me.Panel2.Controls.Add(Me.optCom2MagneticStrip)
        Me.Panel2.Controls.Add(Me.optCom2None)
        Me.Panel2.Location = New System.Drawing.Point(167, 4)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(125, 107)
        Me.Panel2.TabIndex = 6
        '
        'optCom2HIDModule
        '
        Me.optCom2HIDModule.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.optCom2HIDModule.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.optCom2HIDModule.Location = New System.Drawing.Point(3, 85)
        Me.optCom2HIDModule.Name = "optCom2HIDModule"
        Me.optCom2HIDModule.Size = New System.Drawing.Size(119, 18)
        Me.optCom2HIDModule.TabIndex = 5
        Me.optCom2HIDModule.Text = "HID Module"
        '
        'cboPorts2
        '
        Me.cboPorts2.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.cboPorts2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboPorts2.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.cboPorts2.Location = New System.Drawing.Point(3, 3)
        Me.cboPorts2.Name = "cboPorts2"
        Me.cboPorts2.Size = New System.Drawing.Size(118, 21)
        Me.cboPorts2.TabIndex = 0
        '
        'optCom2PCProx
        '
        Me.optCom2PCProx.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.optCom2PCProx.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.optCom2PCProx.Location = New System.Drawing.Point(3, 70)
        Me.optCom2PCProx.Name = "optCom2PCProx"
        Me.optCom2PCProx.Size = New System.Drawing.Size(119, 18)
        Me.optCom2PCProx.TabIndex = 4
        Me.optCom2PCProx.Text = "PCProx/Barcode/ID"
        '
        'optCom2BioScript
        '
        Me.optCom2BioScript.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.optCom2BioScript.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.optCom2BioScript.Location = New System.Drawing.Point(3, 55)
        Me.optCom2BioScript.Name = "optCom2BioScript"
        Me.optCom2BioScript.Size = New System.Drawing.Size(119, 18)
        Me.optCom2BioScript.TabIndex = 3
        Me.optCom2BioScript.Text = "Fingerprint"
        '
        'optCom2MagneticStrip
        '
        Me.optCom2MagneticStrip.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.optCom2MagneticStrip.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.optCom2MagneticStrip.Location = New System.Drawing.Point(3, 40)
        Me.optCom2MagneticStrip.Name = "optCom2MagneticStrip"
        Me.optCom2MagneticStrip.Size = New System.Drawing.Size(119, 18)
        Me.optCom2MagneticStrip.TabIndex = 2
        Me.optCom2MagneticStrip.Text = "Magnetic Strip"
        '
        'optCom2None
        '
        Me.optCom2None.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.optCom2None.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.optCom2None.Location = New System.Drawing.Point(3, 25)
        Me.optCom2None.Name = "optCom2None"
        Me.optCom2None.Size = New System.Drawing.Size(119, 18)
        Me.optCom2None.TabIndex = 1
        Me.optCom2None.Text = "None"
        '
        'chkSerialStripLeadingDigit
        '
        Me.chkSerialStripLeadingDigit.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.chkSerialStripLeadingDigit.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.chkSerialStripLeadingDigit.Location = New System.Drawing.Point(147, 154)
        Me.chkSerialStripLeadingDigit.Name = "chkSerialStripLeadingDigit"
        Me.chkSerialStripLeadingDigit.Size = New System.Drawing.Size(145, 15)
        Me.chkSerialStripLeadingDigit.TabIndex = 2
        Me.chkSerialStripLeadingDigit.Text = "Remove Lead Digit"
        '
        'chkReaderDebugMode
        '
        Me.chkReaderDebugMode.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.chkReaderDebugMode.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.chkReaderDebugMode.Location = New System.Drawing.Point(147, 138)
        Me.chkReaderDebugMode.Name = "chkReaderDebugMode"
        Me.chkReaderDebugMode.Size = New System.Drawing.Size(155, 15)
        Me.chkReaderDebugMode.TabIndex = 3
        Me.chkReaderDebugMode.Text = "Prompt with Badge ID"
        '
        'chkClearBadge
        '
        Me.chkClearBadge.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.chkClearBadge.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.chkClearBadge.Location = New System.Drawing.Point(9, 127)
        Me.chkClearBadge.Name = "chkClearBadge"
        Me.chkClearBadge.Size = New System.Drawing.Size(168, 15)
        Me.chkClearBadge.TabIndex = 1
        Me.chkClearBadge.Text = "Allow clearing badge"
        '
        'tabFingerPrint
        '
        Me.tabFingerPrint.BackColor = System.Drawing.Color.White
        Me.tabFingerPrint.Controls.Add(Me.cboFingerprintBaud)
        Me.tabFingerPrint.Controls.Add(Me.lblBaud)
        Me.tabFingerPrint.Controls.Add(Me.lblDeviceStatus)
        Me.tabFingerPrint.Controls.Add(Me.cmdRegisterFingerprint)
        Me.tabFingerPrint.Controls.Add(Me.pnlFingerprintSetting)
        Me.tabFingerPrint.Controls.Add(Me.chkEnableFingerprint)
        Me.tabFingerPrint.Location = New System.Drawing.Point(4, 22)
        Me.tabFingerPrint.Name = "tabFingerPrint"
        Me.tabFingerPrint.Size = New System.Drawing.Size(311, 165)
        Me.tabFingerPrint.TabIndex = 4
        Me.tabFingerPrint.Text = "Fingerprint"
        Me.tabFingerPrint.UseVisualStyleBackColor = True
        '
        'cboFingerprintBaud
        '
        Me.cboFingerprintBaud.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.cboFingerprintBaud.Items.AddRange(New Object() {"9600", "19200", "38400", "57600", "115200"})
        Me.cboFingerprintBaud.Location = New System.Drawing.Point(55, 138)
        Me.cboFingerprintBaud.Name = "cboFingerprintBaud"
        Me.cboFingerprintBaud.Size = New System.Drawing.Size(80, 21)
        Me.cboFingerprintBaud.TabIndex = 10
        '
        'lblBaud
        '
        Me.lblBaud.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblBaud.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.lblBaud.Location = New System.Drawing.Point(12, 141)
        Me.lblBaud.Name = "lblBaud"
        Me.lblBaud.Size = New System.Drawing.Size(37, 16)
        Me.lblBaud.TabIndex = 11
        Me.lblBaud.Text = "Baud:"
        '
        'lblDeviceStatus
        '
        Me.lblDeviceStatus.Font = New System.Drawing.Font("Tahoma", 12.0!)
        Me.lblDeviceStatus.ForeColor = System.Drawing.Color.Green
        Me.lblDeviceStatus.Location = New System.Drawing.Point(-4, 5)
        Me.lblDeviceStatus.Name = "lblDeviceStatus"
        Me.lblDeviceStatus.Size = New System.Drawing.Size(313, 20)
        Me.lblDeviceStatus.TabIndex = 12
        Me.lblDeviceStatus.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'cmdRegisterFingerprint
        '
        Me.cmdRegisterFingerprint.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdRegisterFingerprint.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.cmdRegisterFingerprint.Location = New System.Drawing.Point(225, 137)
        Me.cmdRegisterFingerprint.Name = "cmdRegisterFingerprint"
        Me.cmdRegisterFingerprint.Size = New System.Drawing.Size(87, 25)
        Me.cmdRegisterFingerprint.TabIndex = 3
        Me.cmdRegisterFingerprint.Text = "Register User"
        '
        'pnlFingerprintSetting
        '
        Me.pnlFingerprintSetting.BackColor = System.Drawing.Color.White
        Me.pnlFingerprintSetting.Controls.Add(Me.txtValue)
        Me.pnlFingerprintSetting.Controls.Add(Me.lblFingerSamples)
        Me.pnlFingerprintSetting.Controls.Add(Me.cmboFingerSamples)
        Me.pnlFingerprintSetting.Controls.Add(Me.lblValue)
        Me.pnlFingerprintSetting.Controls.Add(Me.lblAcceptanceThreshold)
        Me.pnlFingerprintSetting.Controls.Add(Me.cmbAcceptanceThreshold)
        Me.pnlFingerprintSetting.Controls.Add(Me.chkAutomaticRegistration)
        Me.pnlFingerprintSetting.Enabled = False
        Me.pnlFingerprintSetting.Location = New System.Drawing.Point(12, 42)
        Me.pnlFingerprintSetting.Name = "pnlFingerprintSetting"
        Me.pnlFingerprintSetting.Size = New System.Drawing.Size(297, 85)
        Me.pnlFingerprintSetting.TabIndex = 13
        '
        'txtValue
        '
        Me.txtValue.Enabled = False
        Me.txtValue.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.txtValue.Location = New System.Drawing.Point(247, 25)
        Me.txtValue.Name = "txtValue"
        Me.txtValue.Size = New System.Drawing.Size(47, 20)
        Me.txtValue.TabIndex = 4
        '
        'lblFingerSamples
        '
        Me.lblFingerSamples.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.lblFingerSamples.Location = New System.Drawing.Point(11, 53)
        Me.lblFingerSamples.Name = "lblFingerSamples"
        Me.lblFingerSamples.Size = New System.Drawing.Size(109, 19)
        Me.lblFingerSamples.TabIndex = 5
        Me.lblFingerSamples.Text = "Samples Per Finger"
        Me.lblFingerSamples.Visible = False
        '
        'cmboFingerSamples
        '
        Me.cmboFingerSamples.Location = New System.Drawing.Point(126, 51)
        Me.cmboFingerSamples.Name = "cmboFingerSamples"
        Me.cmboFingerSamples.Size = New System.Drawing.Size(80, 21)
        Me.cmboFingerSamples.TabIndex = 5
        Me.cmboFingerSamples.Visible = False
        '
        'lblValue
        '
        Me.lblValue.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.lblValue.Location = New System.Drawing.Point(211, 25)
        Me.lblValue.Name = "lblValue"
        Me.lblValue.Size = New System.Drawing.Size(31, 19)
        Me.lblValue.TabIndex = 6
        Me.lblValue.Text = "Value"
        '
        'lblAcceptanceThreshold
        '
        Me.lblAcceptanceThreshold.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.lblAcceptanceThreshold.Location = New System.Drawing.Point(11, 25)
        Me.lblAcceptanceThreshold.Name = "lblAcceptanceThreshold"
        Me.lblAcceptanceThreshold.Size = New System.Drawing.Size(112, 19)
        Me.lblAcceptanceThreshold.TabIndex = 7
        Me.lblAcceptanceThreshold.Text = "Acceptance Threshold"
        '
        'cmbAcceptanceThreshold
        '
        Me.cmbAcceptanceThreshold.Location = New System.Drawing.Point(126, 23)
        Me.cmbAcceptanceThreshold.Name = "cmbAcceptanceThreshold"
        Me.cmbAcceptanceThreshold.Size = New System.Drawing.Size(80, 21)
        Me.cmbAcceptanceThreshold.TabIndex = 3
        '
        'chkAutomaticRegistration
        '
        Me.chkAutomaticRegistration.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.chkAutomaticRegistration.Location = New System.Drawing.Point(11, 4)
        Me.chkAutomaticRegistration.Name = "chkAutomaticRegistration"
        Me.chkAutomaticRegistration.Size = New System.Drawing.Size(261, 16)
        Me.chkAutomaticRegistration.TabIndex = 0
        Me.chkAutomaticRegistration.Text = "Open Registration Form When Not Matched"
        '
        'chkEnableFingerprint
        '
        Me.chkEnableFingerprint.Font = New System.Drawing.Font("Tahoma", 9.0!)
        Me.chkEnableFingerprint.Location = New System.Drawing.Point(12, 23)
        Me.chkEnableFingerprint.Name = "chkEnableFingerprint"
        Me.chkEnableFingerprint.Size = New System.Drawing.Size(297, 20)
        Me.chkEnableFingerprint.TabIndex = 0
        Me.chkEnableFingerprint.Text = "Enable USB UrU/FS80 Fingerprint"
        '
        'tabDoorControl
        '
        Me.tabDoorControl.BackColor = System.Drawing.Color.White
        Me.tabDoorControl.Controls.Add(Me.cmbGroups)
        Me.tabDoorControl.Controls.Add(Me.chkDoorKeypadControl)
        Me.tabDoorControl.Controls.Add(Me.Label6)
        Me.tabDoorControl.Controls.Add(Me.Label5)
        Me.tabDoorControl.Controls.Add(Me.txtDoorOpenTime)
        Me.tabDoorControl.Controls.Add(Me.chkDoorOpenBeep)
        Me.tabDoorControl.Controls.Add(Me.chkDoorControl)
        Me.tabDoorControl.Controls.Add(Me.Label1)
        Me.tabDoorControl.Location = New System.Drawing.Point(4, 22)
        Me.tabDoorControl.Name = "tabDoorControl"
        Me.tabDoorControl.Size = New System.Drawing.Size(311, 165)
        Me.tabDoorControl.TabIndex = 5
        Me.tabDoorControl.Text = "Door Control"
        Me.tabDoorControl.UseVisualStyleBackColor = True
        '
        'cmbGroups
        '
        Me.cmbGroups.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbGroups.Location = New System.Drawing.Point(111, 123)
        Me.cmbGroups.Name = "cmbGroups"
        Me.cmbGroups.Size = New System.Drawing.Size(124, 21)
        Me.cmbGroups.TabIndex = 7
        '
        'chkDoorKeypadControl
        '
        Me.chkDoorKeypadControl.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.chkDoorKeypadControl.Location = New System.Drawing.Point(12, 64)
        Me.chkDoorKeypadControl.Name = "chkDoorKeypadControl"
        Me.chkDoorKeypadControl.Size = New System.Drawing.Size(184, 16)
        Me.chkDoorKeypadControl.TabIndex = 2
        Me.chkDoorKeypadControl.Text = "Enable Keypad Control"
        '
        'Label6
        '
        Me.Label6.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.Label6.Location = New System.Drawing.Point(16, 97)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(76, 18)
        Me.Label6.TabIndex = 8
        Me.Label6.Text = "Open Time"
        '
        'Label5
        '
        Me.Label5.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.Label5.Location = New System.Drawing.Point(183, 97)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(52, 18)
        Me.Label5.TabIndex = 9
        Me.Label5.Text = "sec"
        '
        'txtDoorOpenTime
        '
        Me.txtDoorOpenTime.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.txtDoorOpenTime.Location = New System.Drawing.Point(111, 97)
        Me.txtDoorOpenTime.Name = "txtDoorOpenTime"
        Me.txtDoorOpenTime.Size = New System.Drawing.Size(68, 20)
        Me.txtDoorOpenTime.TabIndex = 4
        Me.txtDoorOpenTime.Text = "10"
        '
        'chkDoorOpenBeep
        '
        Me.chkDoorOpenBeep.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.chkDoorOpenBeep.Location = New System.Drawing.Point(12, 38)
        Me.chkDoorOpenBeep.Name = "chkDoorOpenBeep"
        Me.chkDoorOpenBeep.Size = New System.Drawing.Size(114, 16)
        Me.chkDoorOpenBeep.TabIndex = 1
        Me.chkDoorOpenBeep.Text = "Open Beep"
        '
        'chkDoorControl
        '
        Me.chkDoorControl.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.chkDoorControl.Location = New System.Drawing.Point(12, 12)
        Me.chkDoorControl.Name = "chkDoorControl"
        Me.chkDoorControl.Size = New System.Drawing.Size(114, 16)
        Me.chkDoorControl.TabIndex = 0
        Me.chkDoorControl.Text = "Door Control"
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.Label1.Location = New System.Drawing.Point(16, 123)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(89, 19)
        Me.Label1.TabIndex = 10
        Me.Label1.Text = "Limit access to:"
        '
        'TabDriverLicenseReader
        '
        Me.TabDriverLicenseReader.Controls.Add(Me.cmbIdCardScannerDpi)
        Me.TabDriverLicenseReader.Controls.Add(Me.cmbIDCardScannerSource)
        Me.TabDriverLicenseReader.Controls.Add(Me.chkEnableIdCardScanner)
        Me.TabDriverLicenseReader.Controls.Add(Me.lblIdCardScannerDpi)
        Me.TabDriverLicenseReader.Controls.Add(Me.lblIdCardScannerColor)
        Me.TabDriverLicenseReader.Controls.Add(Me.lblIdCardScannerSource)
        Me.TabDriverLicenseReader.Controls.Add(Me.cmbIdCardScannerColor)
        Me.TabDriverLicenseReader.Location = New System.Drawing.Point(4, 22)
        Me.TabDriverLicenseReader.Name = "TabDriverLicenseReader"
        Me.TabDriverLicenseReader.Padding = New System.Windows.Forms.Padding(3)
        Me.TabDriverLicenseReader.Size = New System.Drawing.Size(311, 165)
        Me.TabDriverLicenseReader.TabIndex = 16
        Me.TabDriverLicenseReader.Text = "ID Scanner"
        Me.TabDriverLicenseReader.UseVisualStyleBackColor = True
        '
        'cmbIdCardScannerDpi
        '
        Me.cmbIdCardScannerDpi.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbIdCardScannerDpi.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.cmbIdCardScannerDpi.Items.AddRange(New Object() {"300", "600"})
        Me.cmbIdCardScannerDpi.Location = New System.Drawing.Point(64, 73)
        Me.cmbIdCardScannerDpi.Name = "cmbIdCardScannerDpi"
        Me.cmbIdCardScannerDpi.Size = New System.Drawing.Size(118, 21)
        Me.cmbIdCardScannerDpi.TabIndex = 6
        '
        'cmbIDCardScannerSource
        '
        Me.cmbIDCardScannerSource.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbIDCardScannerSource.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.cmbIDCardScannerSource.Location = New System.Drawing.Point(64, 25)
        Me.cmbIDCardScannerSource.Name = "cmbIDCardScannerSource"
        Me.cmbIDCardScannerSource.Size = New System.Drawing.Size(118, 21)
        Me.cmbIDCardScannerSource.TabIndex = 2
        '
        'chkEnableIdCardScanner
        '
        Me.chkEnableIdCardScanner.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.chkEnableIdCardScanner.Location = New System.Drawing.Point(6, 6)
        Me.chkEnableIdCardScanner.Name = "chkEnableIdCardScanner"
        Me.chkEnableIdCardScanner.Size = New System.Drawing.Size(283, 15)
        Me.chkEnableIdCardScanner.TabIndex = 0
        Me.chkEnableIdCardScanner.Text = "Enable ID Card Scanner (TT Scan 800)"
        '
        'lblIdCardScannerDpi
        '
        Me.lblIdCardScannerDpi.Location = New System.Drawing.Point(22, 74)
        Me.lblIdCardScannerDpi.Name = "lblIdCardScannerDpi"
        Me.lblIdCardScannerDpi.Size = New System.Drawing.Size(40, 18)
        Me.lblIdCardScannerDpi.TabIndex = 5
        Me.lblIdCardScannerDpi.Text = "Dpi"
        '
        'lblIdCardScannerColor
        '
        Me.lblIdCardScannerColor.Location = New System.Drawing.Point(22, 50)
        Me.lblIdCardScannerColor.Name = "lblIdCardScannerColor"
        Me.lblIdCardScannerColor.Size = New System.Drawing.Size(40, 18)
        Me.lblIdCardScannerColor.TabIndex = 3
        Me.lblIdCardScannerColor.Text = "Color"
        '
        'lblIdCardScannerSource
        '
        Me.lblIdCardScannerSource.Location = New System.Drawing.Point(22, 26)
        Me.lblIdCardScannerSource.Name = "lblIdCardScannerSource"
        Me.lblIdCardScannerSource.Size = New System.Drawing.Size(40, 18)
        Me.lblIdCardScannerSource.TabIndex = 1
        Me.lblIdCardScannerSource.Text = "Source"
        '
        'cmbIdCardScannerColor
        '
        Me.cmbIdCardScannerColor.BorderItemColor = System.Drawing.SystemColors.Window
        Me.cmbIdCardScannerColor.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cmbIdCardScannerColor.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbIdCardScannerColor.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.cmbIdCardScannerColor.Location = New System.Drawing.Point(64, 49)
        Me.cmbIdCardScannerColor.Name = "cmbIdCardScannerColor"
        Me.cmbIdCardScannerColor.SelectedItemName = Nothing
        Me.cmbIdCardScannerColor.SelectedItemTag = Nothing
        Me.cmbIdCardScannerColor.Size = New System.Drawing.Size(118, 21)
        Me.cmbIdCardScannerColor.TabIndex = 4
        '
        'tabCamera
        '
        Me.tabCamera.Controls.Add(Me.btnBrowseWebcamFolder)
        Me.tabCamera.Controls.Add(Me.txtWebcamFolderLocation)
        Me.tabCamera.Controls.Add(Me.Label11)
        Me.tabCamera.Controls.Add(Me.cmbWebcam)
        Me.tabCamera.Controls.Add(Me.numTimeBetweenPics)
        Me.tabCamera.Controls.Add(Me.lblTimeBetweenPics)
        Me.tabCamera.Controls.Add(Me.lblNumberOfPics)
        Me.tabCamera.Controls.Add(Me.numNumberOfPics)
        Me.tabCamera.Controls.Add(Me.chkTakePicturesAfterLogin)
        Me.tabCamera.Controls.Add(Me.chkTakePictureAtLoginEnd)
        Me.tabCamera.Controls.Add(Me.chkTakePictureAtLoginBeginning)
        Me.tabCamera.Controls.Add(Me.lblCameraSelect)
        Me.tabCamera.Location = New System.Drawing.Point(4, 22)
        Me.tabCamera.Name = "tabCamera"
        Me.tabCamera.Padding = New System.Windows.Forms.Padding(3)
        Me.tabCamera.Size = New System.Drawing.Size(311, 165)
        Me.tabCamera.TabIndex = 17
        Me.tabCamera.Text = "Camera"
        Me.tabCamera.UseVisualStyleBackColor = True
        '
        'btnBrowseWebcamFolder
        '
        Me.btnBrowseWebcamFolder.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.btnBrowseWebcamFolder.Location = New System.Drawing.Point(229, 142)
        Me.btnBrowseWebcamFolder.Name = "btnBrowseWebcamFolder"
        Me.btnBrowseWebcamFolder.Size = New System.Drawing.Size(75, 23)
        Me.btnBrowseWebcamFolder.TabIndex = 15
        Me.btnBrowseWebcamFolder.Text = "Browse"
        Me.btnBrowseWebcamFolder.UseVisualStyleBackColor = True
        '
        'txtWebcamFolderLocation
        '
        Me.txtWebcamFolderLocation.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.txtWebcamFolderLocation.Location = New System.Drawing.Point(79, 144)
        Me.txtWebcamFolderLocation.Name = "txtWebcamFolderLocation"
        Me.txtWebcamFolderLocation.ReadOnly = True
        Me.txtWebcamFolderLocation.Size = New System.Drawing.Size(144, 20)
        Me.txtWebcamFolderLocation.TabIndex = 13
        '
        'Label11
        '
        Me.Label11.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Label11.Location = New System.Drawing.Point(6, 147)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(69, 23)
        Me.Label11.TabIndex = 14
        Me.Label11.Text = "Save Folder:"
        '
        'cmbWebcam
        '
        Me.cmbWebcam.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.cmbWebcam.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbWebcam.FormattingEnabled = True
        Me.cmbWebcam.Location = New System.Drawing.Point(61, 10)
        Me.cmbWebcam.Name = "cmbWebcam"
        Me.cmbWebcam.Size = New System.Drawing.Size(85, 21)
        Me.cmbWebcam.TabIndex = 12
        '
        'numTimeBetweenPics
        '
        Me.numTimeBetweenPics.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.numTimeBetweenPics.Location = New System.Drawing.Point(233, 118)
        Me.numTimeBetweenPics.Maximum = New Decimal(New Integer() {5, 0, 0, 0})
        Me.numTimeBetweenPics.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.numTimeBetweenPics.Name = "numTimeBetweenPics"
        Me.numTimeBetweenPics.Size = New System.Drawing.Size(37, 20)
        Me.numTimeBetweenPics.TabIndex = 11
        Me.numTimeBetweenPics.Value = New Decimal(New Integer() {5, 0, 0, 0})
        '
        'lblTimeBetweenPics
        '
        Me.lblTimeBetweenPics.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.lblTimeBetweenPics.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.lblTimeBetweenPics.Location = New System.Drawing.Point(46, 117)
        Me.lblTimeBetweenPics.Name = "lblTimeBetweenPics"
        Me.lblTimeBetweenPics.Size = New System.Drawing.Size(189, 18)
        Me.lblTimeBetweenPics.TabIndex = 10
        Me.lblTimeBetweenPics.Text = "Time (seconds) between pics:"
        Me.lblTimeBetweenPics.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblNumberOfPics
        '
        Me.lblNumberOfPics.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.lblNumberOfPics.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.lblNumberOfPics.Location = New System.Drawing.Point(46, 99)
        Me.lblNumberOfPics.Name = "lblNumberOfPics"
        Me.lblNumberOfPics.Size = New System.Drawing.Size(109, 18)
        Me.lblNumberOfPics.TabIndex = 9
        Me.lblNumberOfPics.Text = "Number of Pics:"
        Me.lblNumberOfPics.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'numNumberOfPics
        '
        Me.numNumberOfPics.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.numNumberOfPics.Location = New System.Drawing.Point(233, 97)
        Me.numNumberOfPics.Maximum = New Decimal(New Integer() {5, 0, 0, 0})
        Me.numNumberOfPics.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.numNumberOfPics.Name = "numNumberOfPics"
        Me.numNumberOfPics.Size = New System.Drawing.Size(37, 20)
        Me.numNumberOfPics.TabIndex = 8
        Me.numNumberOfPics.Value = New Decimal(New Integer() {5, 0, 0, 0})
        '
        'chkTakePicturesAfterLogin
        '
        Me.chkTakePicturesAfterLogin.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.chkTakePicturesAfterLogin.Location = New System.Drawing.Point(9, 82)
        Me.chkTakePicturesAfterLogin.Name = "chkTakePicturesAfterLogin"
        Me.chkTakePicturesAfterLogin.Size = New System.Drawing.Size(247, 20)
        Me.chkTakePicturesAfterLogin.TabIndex = 7
        Me.chkTakePicturesAfterLogin.Text = "Take Auto Pictures After Login"
        Me.chkTakePicturesAfterLogin.UseVisualStyleBackColor = True
        '
        'chkTakePictureAtLoginEnd
        '
        Me.chkTakePictureAtLoginEnd.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.chkTakePictureAtLoginEnd.Location = New System.Drawing.Point(9, 56)
        Me.chkTakePictureAtLoginEnd.Name = "chkTakePictureAtLoginEnd"
        Me.chkTakePictureAtLoginEnd.Size = New System.Drawing.Size(247, 20)
        Me.chkTakePictureAtLoginEnd.TabIndex = 6
        Me.chkTakePictureAtLoginEnd.Text = "Take Auto Picture at End of Login"
        Me.chkTakePictureAtLoginEnd.UseVisualStyleBackColor = True
        '
        'chkTakePictureAtLoginBeginning
        '
        Me.chkTakePictureAtLoginBeginning.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.chkTakePictureAtLoginBeginning.Location = New System.Drawing.Point(9, 30)
        Me.chkTakePictureAtLoginBeginning.Name = "chkTakePictureAtLoginBeginning"
        Me.chkTakePictureAtLoginBeginning.Size = New System.Drawing.Size(247, 20)
        Me.chkTakePictureAtLoginBeginning.TabIndex = 5
        Me.chkTakePictureAtLoginBeginning.Text = "Take Auto Picture at Beginning of Login"
        Me.chkTakePictureAtLoginBeginning.UseVisualStyleBackColor = True
        '
        'lblCameraSelect
        '
        Me.lblCameraSelect.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.lblCameraSelect.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.lblCameraSelect.Location = New System.Drawing.Point(6, 7)
        Me.lblCameraSelect.Name = "lblCameraSelect"
        Me.lblCameraSelect.Size = New System.Drawing.Size(66, 18)
        Me.lblCameraSelect.TabIndex = 4
        Me.lblCameraSelect.Text = "Camera:"
        Me.lblCameraSelect.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'tabViews
        '
        Me.tabViews.BackColor = System.Drawing.Color.White
        Me.tabViews.Controls.Add(Me.chkHTMLDeveloper)
        Me.tabViews.Controls.Add(Me.cmdDeleteView)
        Me.tabViews.Controls.Add(Me.cmdNewView)
        Me.tabViews.Controls.Add(Me.cmdEditView)
        Me.tabViews.Controls.Add(Me.lstViews)
        Me.tabViews.Location = New System.Drawing.Point(4, 22)
        Me.tabViews.Name = "tabViews"
        Me.tabViews.Size = New System.Drawing.Size(311, 165)
        Me.tabViews.TabIndex = 6
        Me.tabViews.Text = "Views"
        Me.tabViews.UseVisualStyleBackColor = True
        '
        'chkHTMLDeveloper
        '
        Me.chkHTMLDeveloper.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.chkHTMLDeveloper.AutoSize = True
        Me.chkHTMLDeveloper.Location = New System.Drawing.Point(2, 140)
        Me.chkHTMLDeveloper.Name = "chkHTMLDeveloper"
        Me.chkHTMLDeveloper.Size = New System.Drawing.Size(127, 17)
        Me.chkHTMLDeveloper.TabIndex = 6
        Me.chkHTMLDeveloper.Text = "Enable HTML Debug"
        Me.chkHTMLDeveloper.UseVisualStyleBackColor = True
        '
        'cmdDeleteView
        '
        Me.cmdDeleteView.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.cmdDeleteView.Enabled = False
        Me.cmdDeleteView.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.cmdDeleteView.Location = New System.Drawing.Point(189, 135)
        Me.cmdDeleteView.Name = "cmdDeleteView"
        Me.cmdDeleteView.Size = New System.Drawing.Size(52, 25)
        Me.cmdDeleteView.TabIndex = 3
        Me.cmdDeleteView.Text = "Delete"
        '
        'cmdNewView
        '
        Me.cmdNewView.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.cmdNewView.Enabled = False
        Me.cmdNewView.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.cmdNewView.Location = New System.Drawing.Point(73, 135)
        Me.cmdNewView.Name = "cmdNewView"
        Me.cmdNewView.Size = New System.Drawing.Size(52, 25)
        Me.cmdNewView.TabIndex = 1
        Me.cmdNewView.Text = "New"
        '
        'cmdEditView
        '
        Me.cmdEditView.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.cmdEditView.Enabled = False
        Me.cmdEditView.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.cmdEditView.Location = New System.Drawing.Point(131, 135)
        Me.cmdEditView.Name = "cmdEditView"
        Me.cmdEditView.Size = New System.Drawing.Size(52, 25)
        Me.cmdEditView.TabIndex = 2
        Me.cmdEditView.Text = "Edit"
        '
        'lstViews
        '
        Me.lstViews.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.lstViews.Location = New System.Drawing.Point(4, 3)
        Me.lstViews.Name = "lstViews"
        Me.lstViews.Size = New System.Drawing.Size(306, 126)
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
        Me.tabStatusButtons.Location = New System.Drawing.Point(4, 22)
        Me.tabStatusButtons.Name = "tabStatusButtons"
        Me.tabStatusButtons.Size = New System.Drawing.Size(311, 165)
        Me.tabStatusButtons.TabIndex = 7
        Me.tabStatusButtons.Text = "Status Buttons"
        Me.tabStatusButtons.UseVisualStyleBackColor = True
        '
        'cmdUpStatus
        '
        Me.cmdUpStatus.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.cmdUpStatus.Enabled = False
        Me.cmdUpStatus.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.cmdUpStatus.Location = New System.Drawing.Point(200, 135)
        Me.cmdUpStatus.Name = "cmdUpStatus"
        Me.cmdUpStatus.Size = New System.Drawing.Size(52, 25)
        Me.cmdUpStatus.TabIndex = 4
        Me.cmdUpStatus.Text = "Up"
        '
        'cmdDownStatus
        '
        Me.cmdDownStatus.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.cmdDownStatus.Enabled = False
        Me.cmdDownStatus.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.cmdDownStatus.Location = New System.Drawing.Point(258, 135)
        Me.cmdDownStatus.Name = "cmdDownStatus"
        Me.cmdDownStatus.Size = New System.Drawing.Size(52, 25)
        Me.cmdDownStatus.TabIndex = 5
        Me.cmdDownStatus.Text = "Down"
        '
        'cmdDeleteStatusButton
        '
        Me.cmdDeleteStatusButton.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.cmdDeleteStatusButton.Enabled = False
        Me.cmdDeleteStatusButton.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.cmdDeleteStatusButton.Location = New System.Drawing.Point(120, 135)
        Me.cmdDeleteStatusButton.Name = "cmdDeleteStatusButton"
        Me.cmdDeleteStatusButton.Size = New System.Drawing.Size(52, 25)
        Me.cmdDeleteStatusButton.TabIndex = 3
        Me.cmdDeleteStatusButton.Text = "Delete"
        '
        'cmdNewStatusButton
        '
        Me.cmdNewStatusButton.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.cmdNewStatusButton.Enabled = False
        Me.cmdNewStatusButton.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.cmdNewStatusButton.Location = New System.Drawing.Point(4, 135)
        Me.cmdNewStatusButton.Name = "cmdNewStatusButton"
        Me.cmdNewStatusButton.Size = New System.Drawing.Size(52, 25)
        Me.cmdNewStatusButton.TabIndex = 1
        Me.cmdNewStatusButton.Text = "New"
        '
        'cmdEditStatusButton
        '
        Me.cmdEditStatusButton.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.cmdEditStatusButton.Enabled = False
        Me.cmdEditStatusButton.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.cmdEditStatusButton.Location = New System.Drawing.Point(62, 135)
        Me.cmdEditStatusButton.Name = "cmdEditStatusButton"
        Me.cmdEditStatusButton.Size = New System.Drawing.Size(52, 25)
        Me.cmdEditStatusButton.TabIndex = 2
        Me.cmdEditStatusButton.Text = "Edit"
        '
        'lstStatusButtons
        '
        Me.lstStatusButtons.Location = New System.Drawing.Point(3, 3)
        Me.lstStatusButtons.Name = "lstStatusButtons"
        Me.lstStatusButtons.Size = New System.Drawing.Size(306, 123)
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
        Me.tabReturningButtons.Location = New System.Drawing.Point(4, 22)
        Me.tabReturningButtons.Name = "tabReturningButtons"
        Me.tabReturningButtons.Size = New System.Drawing.Size(311, 165)
        Me.tabReturningButtons.TabIndex = 8
        Me.tabReturningButtons.Text = "Returning Buttons"
        Me.tabReturningButtons.UseVisualStyleBackColor = True
        '
        'cmdUpReturning
        '
        Me.cmdUpReturning.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.cmdUpReturning.Enabled = False
        Me.cmdUpReturning.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.cmdUpReturning.Location = New System.Drawing.Point(200, 135)
        Me.cmdUpReturning.Name = "cmdUpReturning"
        Me.cmdUpReturning.Size = New System.Drawing.Size(52, 25)
        Me.cmdUpReturning.TabIndex = 4
        Me.cmdUpReturning.Text = "Up"
        '
        'cmdDownReturning
        '
        Me.cmdDownReturning.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.cmdDownReturning.Enabled = False
        Me.cmdDownReturning.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.cmdDownReturning.Location = New System.Drawing.Point(258, 135)
        Me.cmdDownReturning.Name = "cmdDownReturning"
        Me.cmdDownReturning.Size = New System.Drawing.Size(52, 25)
        Me.cmdDownReturning.TabIndex = 5
        Me.cmdDownReturning.Text = "Down"
        '
        'cmdDeleteReturningButton
        '
        Me.cmdDeleteReturningButton.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.cmdDeleteReturningButton.Enabled = False
        Me.cmdDeleteReturningButton.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.cmdDeleteReturningButton.Location = New System.Drawing.Point(120, 135)
        Me.cmdDeleteReturningButton.Name = "cmdDeleteReturningButton"
        Me.cmdDeleteReturningButton.Size = New System.Drawing.Size(52, 25)
        Me.cmdDeleteReturningButton.TabIndex = 3
        Me.cmdDeleteReturningButton.Text = "Delete"
        '
        'cmdNewReturningButton
        '
        Me.cmdNewReturningButton.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.cmdNewReturningButton.Enabled = False
        Me.cmdNewReturningButton.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.cmdNewReturningButton.Location = New System.Drawing.Point(4, 135)
        Me.cmdNewReturningButton.Name = "cmdNewReturningButton"
        Me.cmdNewReturningButton.Size = New System.Drawing.Size(52, 25)
        Me.cmdNewReturningButton.TabIndex = 1
        Me.cmdNewReturningButton.Text = "New"
        '
        'cmdEditReturningButton
        '
        Me.cmdEditReturningButton.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.cmdEditReturningButton.Enabled = False
        Me.cmdEditReturningButton.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.cmdEditReturningButton.Location = New System.Drawing.Point(62, 135)
        Me.cmdEditReturningButton.Name = "cmdEditReturningButton"
        Me.cmdEditReturningButton.Size = New System.Drawing.Size(52, 25)
        Me.cmdEditReturningButton.TabIndex = 2
        Me.cmdEditReturningButton.Text = "Edit"
        '
        'lstReturningButtons
        '
        Me.lstReturningButtons.Location = New System.Drawing.Point(3, 3)
        Me.lstReturningButtons.Name = "lstReturningButtons"
        Me.lstReturningButtons.Size = New System.Drawing.Size(306, 123)
        Me.lstReturningButtons.TabIndex = 0
        Me.lstReturningButtons.UseCompatibleStateImageBehavior = False
        '
        'TabVisitorManagement
        '
        Me.TabVisitorManagement.Controls.Add(Me.TabControlVisitor)
        Me.TabVisitorManagement.Location = New System.Drawing.Point(4, 22)
        Me.TabVisitorManagement.Name = "TabVisitorManagement"
        Me.TabVisitorManagement.Size = New System.Drawing.Size(311, 165)
        Me.TabVisitorManagement.TabIndex = 13
        Me.TabVisitorManagement.Text = "Visitor Management"
        Me.TabVisitorManagement.UseVisualStyleBackColor = True
        '
        'TabControlVisitor
        '
        Me.TabControlVisitor.Controls.Add(Me.tabGuests)
        Me.TabControlVisitor.Controls.Add(Me.tabGuestAdvancedOptions)
        Me.TabControlVisitor.Controls.Add(Me.tabAlerts)
        Me.TabControlVisitor.Controls.Add(Me.tabGuestQuestions)
        Me.TabControlVisitor.Controls.Add(Me.tabBadgeAssign)
        Me.TabControlVisitor.Controls.Add(Me.tabLabelPrinting)
        Me.TabControlVisitor.Controls.Add(Me.tabIDScanner)
        Me.TabControlVisitor.Controls.Add(Me.tabLanguages)
        Me.TabControlVisitor.Controls.Add(Me.tabSummaryPage)
        Me.TabControlVisitor.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TabControlVisitor.Location = New System.Drawing.Point(0, 0)
        Me.TabControlVisitor.Name = "TabControlVisitor"
        Me.TabControlVisitor.SelectedIndex = 0
        Me.TabControlVisitor.Size = New System.Drawing.Size(311, 165)
        Me.TabControlVisitor.TabIndex = 0
        '
        'tabGuests
        '
        Me.tabGuests.BackColor = System.Drawing.Color.White
        Me.tabGuests.Controls.Add(Me.pnlGuestWhoToSeeDisplayAs)
        Me.tabGuests.Controls.Add(Me.Panel7)
        Me.tabGuests.Controls.Add(Me.lblUniqueVisitor)
        Me.tabGuests.Controls.Add(Me.chkSignOutEnabled)
        Me.tabGuests.Controls.Add(Me.chkGuestLoginEnabled)
        Me.tabGuests.Location = New System.Drawing.Point(4, 22)
        Me.tabGuests.Name = "tabGuests"
        Me.tabGuests.Size = New System.Drawing.Size(303, 139)
        Me.tabGuests.TabIndex = 9
        Me.tabGuests.Text = "Visitors"
        Me.tabGuests.UseVisualStyleBackColor = True
        '
        'pnlGuestWhoToSeeDisplayAs
        '
        Me.pnlGuestWhoToSeeDisplayAs.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.pnlGuestWhoToSeeDisplayAs.Location = New System.Drawing.Point(29, 86)
        Me.pnlGuestWhoToSeeDisplayAs.Name = "pnlGuestWhoToSeeDisplayAs"
        Me.pnlGuestWhoToSeeDisplayAs.Size = New System.Drawing.Size(200, 16)
        Me.pnlGuestWhoToSeeDisplayAs.TabIndex = 4
        '
        'Panel7
        '
        Me.Panel7.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Panel7.Controls.Add(Me.rbtnGuestUniqueVisitorNameOnly)
        Me.Panel7.Controls.Add(Me.rbtnGuestUniqueVisitorNameAndDOB)
        Me.Panel7.Location = New System.Drawing.Point(29, 50)
        Me.Panel7.Margin = New System.Windows.Forms.Padding(0)
        Me.Panel7.Name = "Panel7"
        Me.Panel7.Size = New System.Drawing.Size(132, 31)
        Me.Panel7.TabIndex = 3
        '
        'rbtnGuestUniqueVisitorNameOnly
        '
        Me.rbtnGuestUniqueVisitorNameOnly.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.rbtnGuestUniqueVisitorNameOnly.AutoSize = True
        Me.rbtnGuestUniqueVisitorNameOnly.Checked = True
        Me.rbtnGuestUniqueVisitorNameOnly.Location = New System.Drawing.Point(5, -2)
        Me.rbtnGuestUniqueVisitorNameOnly.Name = "rbtnGuestUniqueVisitorNameOnly"
        Me.rbtnGuestUniqueVisitorNameOnly.Size = New System.Drawing.Size(77, 17)
        Me.rbtnGuestUniqueVisitorNameOnly.TabIndex = 0
        Me.rbtnGuestUniqueVisitorNameOnly.TabStop = True
        Me.rbtnGuestUniqueVisitorNameOnly.Text = "Name Only"
        Me.rbtnGuestUniqueVisitorNameOnly.UseVisualStyleBackColor = True
        '
        'rbtnGuestUniqueVisitorNameAndDOB
        '
        Me.rbtnGuestUniqueVisitorNameAndDOB.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.rbtnGuestUniqueVisitorNameAndDOB.AutoSize = True
        Me.rbtnGuestUniqueVisitorNameAndDOB.Location = New System.Drawing.Point(5, 13)
        Me.rbtnGuestUniqueVisitorNameAndDOB.Name = "rbtnGuestUniqueVisitorNameAndDOB"
        Me.rbtnGuestUniqueVisitorNameAndDOB.Size = New System.Drawing.Size(139, 17)
        Me.rbtnGuestUniqueVisitorNameAndDOB.TabIndex = 1
        Me.rbtnGuestUniqueVisitorNameAndDOB.Text = "Name and Date of Birth "
        Me.rbtnGuestUniqueVisitorNameAndDOB.UseVisualStyleBackColor = True
        '
        'lblUniqueVisitor
        '
        Me.lblUniqueVisitor.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.lblUniqueVisitor.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.lblUniqueVisitor.Location = New System.Drawing.Point(22, 34)
        Me.lblUniqueVisitor.Name = "lblUniqueVisitor"
        Me.lblUniqueVisitor.Size = New System.Drawing.Size(133, 15)
        Me.lblUniqueVisitor.TabIndex = 2
        Me.lblUniqueVisitor.Text = "Unique visitor based on: "
        '
        'chkSignOutEnabled
        '
        Me.chkSignOutEnabled.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.chkSignOutEnabled.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.chkSignOutEnabled.Location = New System.Drawing.Point(25, 15)
        Me.chkSignOutEnabled.Name = "chkSignOutEnabled"
        Me.chkSignOutEnabled.Size = New System.Drawing.Size(122, 16)
        Me.chkSignOutEnabled.TabIndex = 1
        Me.chkSignOutEnabled.Text = "Enable Sign Out"
        '
        'chkGuestLoginEnabled
        '
        Me.chkGuestLoginEnabled.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.chkGuestLoginEnabled.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.chkGuestLoginEnabled.Location = New System.Drawing.Point(5, -1)
        Me.chkGuestLoginEnabled.Name = "chkGuestLoginEnabled"
        Me.chkGuestLoginEnabled.Size = New System.Drawing.Size(99, 16)
        Me.chkGuestLoginEnabled.TabIndex = 0
        Me.chkGuestLoginEnabled.Text = "Enable Sign In"
        '
        'tabGuestAdvancedOptions
        '
        Me.tabGuestAdvancedOptions.BackColor = System.Drawing.Color.White
        Me.tabGuestAdvancedOptions.Controls.Add(Me.Label13)
        Me.tabGuestAdvancedOptions.Controls.Add(Me.nudMinSearchChars)
        Me.tabGuestAdvancedOptions.Controls.Add(Me.chkShowHereListOnSearch)
        Me.tabGuestAdvancedOptions.Controls.Add(Me.cmbGuestLocations)
        Me.tabGuestAdvancedOptions.Controls.Add(Me.lblGuestLocations)
        Me.tabGuestAdvancedOptions.Controls.Add(Me.lblGuestGroups)
        Me.tabGuestAdvancedOptions.Controls.Add(Me.lblGuestStatuses)
        Me.tabGuestAdvancedOptions.Controls.Add(Me.lblUserTypes)
        Me.tabGuestAdvancedOptions.Controls.Add(Me.chkGuestKeyStroketoOpenMainScreen)
        Me.tabGuestAdvancedOptions.Controls.Add(Me.chkGuestSignInHiddenBackClickable)
        Me.tabGuestAdvancedOptions.Controls.Add(Me.chkGuestSignInHideBackButton)
        Me.tabGuestAdvancedOptions.Controls.Add(Me.chkHideBackButtonOnCancel)
        Me.tabGuestAdvancedOptions.Controls.Add(Me.chkGuestSignInAutoConfirmEnabled)
        Me.tabGuestAdvancedOptions.Controls.Add(Me.lblQuestionTimeout)
        Me.tabGuestAdvancedOptions.Controls.Add(Me.lblQuestionTimeoutSec)
        Me.tabGuestAdvancedOptions.Controls.Add(Me.txtGuestQuestionTimeout)
        Me.tabGuestAdvancedOptions.Controls.Add(Me.cboGuestStatusOut)
        Me.tabGuestAdvancedOptions.Controls.Add(Me.cboGuestStatusIn)
        Me.tabGuestAdvancedOptions.Controls.Add(Me.lblGuestStatusOut)
        Me.tabGuestAdvancedOptions.Controls.Add(Me.lblGuestStatusIn)
        Me.tabGuestAdvancedOptions.Controls.Add(Me.chkGuestUseUserLogin)
        Me.tabGuestAdvancedOptions.Controls.Add(Me.cmbGuestGroups)
        Me.tabGuestAdvancedOptions.Controls.Add(Me.cmbGuestStatuses)
        Me.tabGuestAdvancedOptions.Controls.Add(Me.cmbUserTypes)
        Me.tabGuestAdvancedOptions.Location = New System.Drawing.Point(4, 22)
        Me.tabGuestAdvancedOptions.Name = "tabGuestAdvancedOptions"
        Me.tabGuestAdvancedOptions.Size = New System.Drawing.Size(303, 139)
        Me.tabGuestAdvancedOptions.TabIndex = 13
        Me.tabGuestAdvancedOptions.Text = "Advanced Options"
        Me.tabGuestAdvancedOptions.UseVisualStyleBackColor = True
        '
        'Label13
        '
        Me.Label13.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(175, 139)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(68, 13)
        Me.Label13.TabIndex = 23
        Me.Label13.Text = "Search Limit:"
        '
        'nudMinSearchChars
        '
        Me.nudMinSearchChars.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.nudMinSearchChars.Location = New System.Drawing.Point(246, 137)
        Me.nudMinSearchChars.Maximum = New Decimal(New Integer() {10, 0, 0, 0})
        Me.nudMinSearchChars.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.nudMinSearchChars.Name = "nudMinSearchChars"
        Me.nudMinSearchChars.Size = New System.Drawing.Size(25, 20)
        Me.nudMinSearchChars.TabIndex = 22
        Me.nudMinSearchChars.Value = New Decimal(New Integer() {3, 0, 0, 0})
        '
        'chkShowHereListOnSearch
        '
        Me.chkShowHereListOnSearch.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.chkShowHereListOnSearch.AutoSize = True
        Me.chkShowHereListOnSearch.Location = New System.Drawing.Point(158, 127)
        Me.chkShowHereListOnSearch.Name = "chkShowHereListOnSearch"
        Me.chkShowHereListOnSearch.Size = New System.Drawing.Size(219, 17)
        Me.chkShowHereListOnSearch.TabIndex = 21
        Me.chkShowHereListOnSearch.Text = "Show Users for Here to See after Search"
        Me.chkShowHereListOnSearch.UseVisualStyleBackColor = True
        '
        'cmbGuestLocations
        '
        Me.cmbGuestLocations.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.cmbGuestLocations.BorderItemColor = System.Drawing.SystemColors.Window
        Me.cmbGuestLocations.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cmbGuestLocations.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbGuestLocations.FormattingEnabled = True
        Me.cmbGuestLocations.Location = New System.Drawing.Point(208, 109)
        Me.cmbGuestLocations.Name = "cmbGuestLocations"
        Me.cmbGuestLocations.SelectedItemName = Nothing
        Me.cmbGuestLocations.SelectedItemTag = Nothing
        Me.cmbGuestLocations.Size = New System.Drawing.Size(71, 21)
        Me.cmbGuestLocations.TabIndex = 20
        '
        'lblGuestLocations
        '
        Me.lblGuestLocations.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.lblGuestLocations.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.lblGuestLocations.Location = New System.Drawing.Point(154, 110)
        Me.lblGuestLocations.Name = "lblGuestLocations"
        Me.lblGuestLocations.Size = New System.Drawing.Size(47, 18)
        Me.lblGuestLocations.TabIndex = 19
        Me.lblGuestLocations.Text = "Location"
        '
        'lblGuestGroups
        '
        Me.lblGuestGroups.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.lblGuestGroups.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.lblGuestGroups.Location = New System.Drawing.Point(154, 90)
        Me.lblGuestGroups.Name = "lblGuestGroups"
        Me.lblGuestGroups.Size = New System.Drawing.Size(47, 18)
        Me.lblGuestGroups.TabIndex = 17
        Me.lblGuestGroups.Text = "Group"
        '
        'lblGuestStatuses
        '
        Me.lblGuestStatuses.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.lblGuestStatuses.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.lblGuestStatuses.Location = New System.Drawing.Point(154, 72)
        Me.lblGuestStatuses.Name = "lblGuestStatuses"
        Me.lblGuestStatuses.Size = New System.Drawing.Size(47, 18)
        Me.lblGuestStatuses.TabIndex = 15
        Me.lblGuestStatuses.Text = "Status"
        '
        'lblUserTypes
        '
        Me.lblUserTypes.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.lblUserTypes.Enabled = False
        Me.lblUserTypes.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.lblUserTypes.Location = New System.Drawing.Point(154, 52)
        Me.lblUserTypes.Name = "lblUserTypes"
        Me.lblUserTypes.Size = New System.Drawing.Size(47, 18)
        Me.lblUserTypes.TabIndex = 13
        Me.lblUserTypes.Text = "Type"
        '
        'chkGuestKeyStroketoOpenMainScreen
        '
        Me.chkGuestKeyStroketoOpenMainScreen.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.chkGuestKeyStroketoOpenMainScreen.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.chkGuestKeyStroketoOpenMainScreen.Location = New System.Drawing.Point(3, 18)
        Me.chkGuestKeyStroketoOpenMainScreen.Name = "chkGuestKeyStroketoOpenMainScreen"
        Me.chkGuestKeyStroketoOpenMainScreen.Size = New System.Drawing.Size(143, 16)
        Me.chkGuestKeyStroketoOpenMainScreen.TabIndex = 1
        Me.chkGuestKeyStroketoOpenMainScreen.Text = "Enable Ctrl + F4 to Open Default Screen"
        '
        'chkGuestSignInHiddenBackClickable
        '
        Me.chkGuestSignInHiddenBackClickable.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.chkGuestSignInHiddenBackClickable.Enabled = False
        Me.chkGuestSignInHiddenBackClickable.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.chkGuestSignInHiddenBackClickable.Location = New System.Drawing.Point(163, 18)
        Me.chkGuestSignInHiddenBackClickable.Name = "chkGuestSignInHiddenBackClickable"
        Me.chkGuestSignInHiddenBackClickable.Size = New System.Drawing.Size(125, 16)
        Me.chkGuestSignInHiddenBackClickable.TabIndex = 11
        Me.chkGuestSignInHiddenBackClickable.Text = "Make Hidden Button Clickable"
        '
        'chkGuestSignInHideBackButton
        '
        Me.chkGuestSignInHideBackButton.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.chkGuestSignInHideBackButton.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.chkGuestSignInHideBackButton.Location = New System.Drawing.Point(156, 3)
        Me.chkGuestSignInHideBackButton.Name = "chkGuestSignInHideBackButton"
        Me.chkGuestSignInHideBackButton.Size = New System.Drawing.Size(147, 16)
        Me.chkGuestSignInHideBackButton.TabIndex = 10
        Me.chkGuestSignInHideBackButton.Text = "Hide Back Button on Sign In"
        '
        'chkHideBackButtonOnCancel
        '
        Me.chkHideBackButtonOnCancel.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.chkHideBackButtonOnCancel.Location = New System.Drawing.Point(156, 33)
    End Sub
End Class
