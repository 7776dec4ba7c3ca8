Partial Class frmAdmin
    Inherits frmBase

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponentPart2()
        Me.lblStartupScreen.Location = New System.Drawing.Point(11, 81)
        Me.lblStartupScreen.Name = "lblStartupScreen"
        Me.lblStartupScreen.Size = New System.Drawing.Size(105, 13)
        Me.lblStartupScreen.TabIndex = 7
        Me.lblStartupScreen.Text = "Default Screen"
        '
        'chkEnableLog
        '
        Me.chkEnableLog.AutoSize = True
        Me.chkEnableLog.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.chkEnableLog.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.chkEnableLog.Checked = False
        Me.chkEnableLog.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkEnableLog.Location = New System.Drawing.Point(252, 105)
        Me.chkEnableLog.Margin = New System.Windows.Forms.Padding(0)
        Me.chkEnableLog.MaximumSize = New System.Drawing.Size(200, 24)
        Me.chkEnableLog.MinimumSize = New System.Drawing.Size(96, 12)
        Me.chkEnableLog.Name = "chkEnableLog"
        Me.chkEnableLog.Size = New System.Drawing.Size(180, 15)
        Me.chkEnableLog.TabIndex = 11
        Me.chkEnableLog.Text = "Enable Log"
        '
        'lblPassword
        '
        Me.lblPassword.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPassword.Location = New System.Drawing.Point(11, 61)
        Me.lblPassword.Name = "lblPassword"
        Me.lblPassword.Size = New System.Drawing.Size(105, 13)
        Me.lblPassword.TabIndex = 4
        Me.lblPassword.Text = "Password"
        '
        'cmdTest
        '
        Me.cmdTest.BackColor = System.Drawing.Color.FromArgb(CType(CType(8, Byte), Integer), CType(CType(65, Byte), Integer), CType(CType(120, Byte), Integer))
        Me.cmdTest.FlatAppearance.BorderSize = 0
        Me.cmdTest.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdTest.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdTest.ForeColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.cmdTest.Location = New System.Drawing.Point(276, 29)
        Me.cmdTest.Name = "cmdTest"
        Me.cmdTest.Size = New System.Drawing.Size(75, 14)
        Me.cmdTest.TabIndex = 2
        Me.cmdTest.Text = "Test"
        Me.cmdTest.UseVisualStyleBackColor = False
        '
        'lblUserName
        '
        Me.lblUserName.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblUserName.Location = New System.Drawing.Point(11, 45)
        Me.lblUserName.Name = "lblUserName"
        Me.lblUserName.Size = New System.Drawing.Size(105, 13)
        Me.lblUserName.TabIndex = 3
        Me.lblUserName.Text = "User Name"
        '
        'lblServer
        '
        Me.lblServer.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblServer.Location = New System.Drawing.Point(11, 29)
        Me.lblServer.Name = "lblServer"
        Me.lblServer.Size = New System.Drawing.Size(105, 13)
        Me.lblServer.TabIndex = 0
        Me.lblServer.Text = "Server"
        '
        'chkEnableStatusView
        '
        Me.chkEnableStatusView.AutoSize = True
        Me.chkEnableStatusView.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.chkEnableStatusView.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.chkEnableStatusView.Checked = False
        Me.chkEnableStatusView.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkEnableStatusView.Location = New System.Drawing.Point(36, 105)
        Me.chkEnableStatusView.Margin = New System.Windows.Forms.Padding(0)
        Me.chkEnableStatusView.MaximumSize = New System.Drawing.Size(200, 24)
        Me.chkEnableStatusView.MinimumSize = New System.Drawing.Size(96, 12)
        Me.chkEnableStatusView.Name = "chkEnableStatusView"
        Me.chkEnableStatusView.Size = New System.Drawing.Size(180, 15)
        Me.chkEnableStatusView.TabIndex = 10
        Me.chkEnableStatusView.Text = "Enable Status View"
        '
        'lblOfflineCheckInterval
        '
        Me.lblOfflineCheckInterval.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblOfflineCheckInterval.Location = New System.Drawing.Point(210, 171)
        Me.lblOfflineCheckInterval.Name = "lblOfflineCheckInterval"
        Me.lblOfflineCheckInterval.Size = New System.Drawing.Size(90, 13)
        Me.lblOfflineCheckInterval.TabIndex = 25
        Me.lblOfflineCheckInterval.Text = "Offline check"
        '
        'tabOptions
        '
        Me.tabOptions.AutoScroll = True
        Me.tabOptions.BackColor = System.Drawing.Color.White
        Me.tabOptions.Controls.Add(Me.chkAllowFaceID)
        Me.tabOptions.Controls.Add(Me.chkShowOpenMustering)
        Me.tabOptions.Controls.Add(Me.chkShowHelpButton)
        Me.tabOptions.Controls.Add(Me.chkMainWindowed)
        Me.tabOptions.Controls.Add(Me.chkShowOpenApp)
        Me.tabOptions.Controls.Add(Me.chkShowFullKeyboardForPIN)
        Me.tabOptions.Controls.Add(Me.chkShowFullKeyboardForID)
        Me.tabOptions.Controls.Add(Me.chkAllowLoginWithUserNameAndPassword)
        Me.tabOptions.Controls.Add(Me.chkValidateUserLoginAgainstUserPINOnly)
        Me.tabOptions.Controls.Add(Me.chkRequirePINwithStatusViewUpdate)
        Me.tabOptions.Controls.Add(Me.chkRequirePINwithBadge)
        Me.tabOptions.Controls.Add(Me.chkAllowStatusChangesFromTheStatusView)
        Me.tabOptions.Controls.Add(Me.chkMaskUserId)
        Me.tabOptions.Controls.Add(Me.chkAllowKeypadLogin)
        Me.tabOptions.Controls.Add(Me.chkRequirePINwithUserID)
        Me.tabOptions.Controls.Add(Me.Label3)
        Me.tabOptions.Controls.Add(Me.cmbPreferredEmployeeLoginMode)
        Me.tabOptions.Controls.Add(Me.lblDefaultLocale)
        Me.tabOptions.Controls.Add(Me.cmbDefaultLocale)
        Me.tabOptions.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tabOptions.Location = New System.Drawing.Point(4, 21)
        Me.tabOptions.Name = "tabOptions"
        Me.tabOptions.Size = New System.Drawing.Size(442, 200)
        Me.tabOptions.TabIndex = 1
        Me.tabOptions.Text = "Options"
        '
        'chkRequirePINwithUserID
        '
        Me.chkRequirePINwithUserID.AutoSize = True
        Me.chkRequirePINwithUserID.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.chkRequirePINwithUserID.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.chkRequirePINwithUserID.Checked = False
        Me.chkRequirePINwithUserID.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkRequirePINwithUserID.Location = New System.Drawing.Point(6, 6)
        Me.chkRequirePINwithUserID.Margin = New System.Windows.Forms.Padding(0)
        Me.chkRequirePINwithUserID.MaximumSize = New System.Drawing.Size(218, 24)
        Me.chkRequirePINwithUserID.MinimumSize = New System.Drawing.Size(96, 12)
        Me.chkRequirePINwithUserID.Name = "chkRequirePINwithUserID"
        Me.chkRequirePINwithUserID.Size = New System.Drawing.Size(198, 15)
        Me.chkRequirePINwithUserID.TabIndex = 0
        Me.chkRequirePINwithUserID.Text = "Require PIN with User ID"
        '
        'chkAllowKeypadLogin
        '
        Me.chkAllowKeypadLogin.AutoSize = True
        Me.chkAllowKeypadLogin.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.chkAllowKeypadLogin.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.chkAllowKeypadLogin.Checked = False
        Me.chkAllowKeypadLogin.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkAllowKeypadLogin.Location = New System.Drawing.Point(226, 6)
        Me.chkAllowKeypadLogin.Margin = New System.Windows.Forms.Padding(0)
        Me.chkAllowKeypadLogin.MaximumSize = New System.Drawing.Size(218, 24)
        Me.chkAllowKeypadLogin.MinimumSize = New System.Drawing.Size(96, 12)
        Me.chkAllowKeypadLogin.Name = "chkAllowKeypadLogin"
        Me.chkAllowKeypadLogin.Size = New System.Drawing.Size(198, 15)
        Me.chkAllowKeypadLogin.TabIndex = 1
        Me.chkAllowKeypadLogin.Text = "Allow Login from Keypad"
        '
        'chkMaskUserId
        '
        Me.chkMaskUserId.AutoSize = True
        Me.chkMaskUserId.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.chkMaskUserId.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.chkMaskUserId.Checked = False
        Me.chkMaskUserId.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkMaskUserId.Location = New System.Drawing.Point(6, 22)
        Me.chkMaskUserId.Margin = New System.Windows.Forms.Padding(0)
        Me.chkMaskUserId.MaximumSize = New System.Drawing.Size(218, 24)
        Me.chkMaskUserId.MinimumSize = New System.Drawing.Size(96, 12)
        Me.chkMaskUserId.Name = "chkMaskUserId"
        Me.chkMaskUserId.Size = New System.Drawing.Size(198, 15)
        Me.chkMaskUserId.TabIndex = 2
        Me.chkMaskUserId.Text = "Mask User ID and PIN"
        '
        'chkAllowStatusChangesFromTheStatusView
        '
        Me.chkAllowStatusChangesFromTheStatusView.AutoSize = True
        Me.chkAllowStatusChangesFromTheStatusView.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.chkAllowStatusChangesFromTheStatusView.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.chkAllowStatusChangesFromTheStatusView.Checked = False
        Me.chkAllowStatusChangesFromTheStatusView.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkAllowStatusChangesFromTheStatusView.Location = New System.Drawing.Point(226, 22)
        Me.chkAllowStatusChangesFromTheStatusView.Margin = New System.Windows.Forms.Padding(0)
        Me.chkAllowStatusChangesFromTheStatusView.MaximumSize = New System.Drawing.Size(218, 24)
        Me.chkAllowStatusChangesFromTheStatusView.MinimumSize = New System.Drawing.Size(96, 12)
        Me.chkAllowStatusChangesFromTheStatusView.Name = "chkAllowStatusChangesFromTheStatusView"
        Me.chkAllowStatusChangesFromTheStatusView.Size = New System.Drawing.Size(198, 15)
        Me.chkAllowStatusChangesFromTheStatusView.TabIndex = 3
        Me.chkAllowStatusChangesFromTheStatusView.Text = "Allow status changes from the status view"
        '
        'chkRequirePINwithBadge
        '
        Me.chkRequirePINwithBadge.AutoSize = True
        Me.chkRequirePINwithBadge.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.chkRequirePINwithBadge.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.chkRequirePINwithBadge.Checked = False
        Me.chkRequirePINwithBadge.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkRequirePINwithBadge.Location = New System.Drawing.Point(6, 38)
        Me.chkRequirePINwithBadge.Margin = New System.Windows.Forms.Padding(0)
        Me.chkRequirePINwithBadge.MaximumSize = New System.Drawing.Size(218, 24)
        Me.chkRequirePINwithBadge.MinimumSize = New System.Drawing.Size(96, 12)
        Me.chkRequirePINwithBadge.Name = "chkRequirePINwithBadge"
        Me.chkRequirePINwithBadge.Size = New System.Drawing.Size(198, 15)
        Me.chkRequirePINwithBadge.TabIndex = 4
        Me.chkRequirePINwithBadge.Text = "Require PIN with Badge"
        '
        'chkRequirePINwithStatusViewUpdate
        '
        Me.chkRequirePINwithStatusViewUpdate.AutoSize = True
        Me.chkRequirePINwithStatusViewUpdate.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.chkRequirePINwithStatusViewUpdate.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.chkRequirePINwithStatusViewUpdate.Checked = False
        Me.chkRequirePINwithStatusViewUpdate.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkRequirePINwithStatusViewUpdate.Location = New System.Drawing.Point(226, 38)
        Me.chkRequirePINwithStatusViewUpdate.Margin = New System.Windows.Forms.Padding(0)
        Me.chkRequirePINwithStatusViewUpdate.MaximumSize = New System.Drawing.Size(218, 24)
        Me.chkRequirePINwithStatusViewUpdate.MinimumSize = New System.Drawing.Size(96, 12)
        Me.chkRequirePINwithStatusViewUpdate.Name = "chkRequirePINwithStatusViewUpdate"
        Me.chkRequirePINwithStatusViewUpdate.Size = New System.Drawing.Size(198, 15)
        Me.chkRequirePINwithStatusViewUpdate.TabIndex = 5
        Me.chkRequirePINwithStatusViewUpdate.Text = "Require PIN with Status View Update"
        '
        'chkValidateUserLoginAgainstUserPINOnly
        '
        Me.chkValidateUserLoginAgainstUserPINOnly.AutoSize = True
        Me.chkValidateUserLoginAgainstUserPINOnly.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.chkValidateUserLoginAgainstUserPINOnly.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.chkValidateUserLoginAgainstUserPINOnly.Checked = False
        Me.chkValidateUserLoginAgainstUserPINOnly.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkValidateUserLoginAgainstUserPINOnly.Location = New System.Drawing.Point(6, 54)
        Me.chkValidateUserLoginAgainstUserPINOnly.Margin = New System.Windows.Forms.Padding(0)
        Me.chkValidateUserLoginAgainstUserPINOnly.MaximumSize = New System.Drawing.Size(218, 24)
        Me.chkValidateUserLoginAgainstUserPINOnly.MinimumSize = New System.Drawing.Size(96, 12)
        Me.chkValidateUserLoginAgainstUserPINOnly.Name = "chkValidateUserLoginAgainstUserPINOnly"
        Me.chkValidateUserLoginAgainstUserPINOnly.Size = New System.Drawing.Size(198, 15)
        Me.chkValidateUserLoginAgainstUserPINOnly.TabIndex = 6
        Me.chkValidateUserLoginAgainstUserPINOnly.Text = "Validate Badge ID against User PIN instead of User ID"
        '
        'chkAllowLoginWithUserNameAndPassword
        '
        Me.chkAllowLoginWithUserNameAndPassword.AutoSize = True
        Me.chkAllowLoginWithUserNameAndPassword.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.chkAllowLoginWithUserNameAndPassword.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.chkAllowLoginWithUserNameAndPassword.Checked = False
        Me.chkAllowLoginWithUserNameAndPassword.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkAllowLoginWithUserNameAndPassword.Location = New System.Drawing.Point(226, 54)
        Me.chkAllowLoginWithUserNameAndPassword.Margin = New System.Windows.Forms.Padding(0)
        Me.chkAllowLoginWithUserNameAndPassword.MaximumSize = New System.Drawing.Size(218, 24)
        Me.chkAllowLoginWithUserNameAndPassword.MinimumSize = New System.Drawing.Size(96, 12)
        Me.chkAllowLoginWithUserNameAndPassword.Name = "chkAllowLoginWithUserNameAndPassword"
        Me.chkAllowLoginWithUserNameAndPassword.Size = New System.Drawing.Size(198, 15)
        Me.chkAllowLoginWithUserNameAndPassword.TabIndex = 7
        Me.chkAllowLoginWithUserNameAndPassword.Text = "Allow Login with User Name and Password"
        '
        'chkShowFullKeyboardForID
        '
        Me.chkShowFullKeyboardForID.AutoSize = True
        Me.chkShowFullKeyboardForID.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.chkShowFullKeyboardForID.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.chkShowFullKeyboardForID.Checked = False
        Me.chkShowFullKeyboardForID.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkShowFullKeyboardForID.Location = New System.Drawing.Point(6, 70)
        Me.chkShowFullKeyboardForID.Margin = New System.Windows.Forms.Padding(0)
        Me.chkShowFullKeyboardForID.MaximumSize = New System.Drawing.Size(218, 24)
        Me.chkShowFullKeyboardForID.MinimumSize = New System.Drawing.Size(96, 12)
        Me.chkShowFullKeyboardForID.Name = "chkShowFullKeyboardForID"
        Me.chkShowFullKeyboardForID.Size = New System.Drawing.Size(198, 15)
        Me.chkShowFullKeyboardForID.TabIndex = 8
        Me.chkShowFullKeyboardForID.Text = "Show Full Keyboard for ID entry"
        '
        'chkShowFullKeyboardForPIN
        '
        Me.chkShowFullKeyboardForPIN.AutoSize = True
        Me.chkShowFullKeyboardForPIN.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.chkShowFullKeyboardForPIN.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.chkShowFullKeyboardForPIN.Checked = False
        Me.chkShowFullKeyboardForPIN.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkShowFullKeyboardForPIN.Location = New System.Drawing.Point(226, 70)
        Me.chkShowFullKeyboardForPIN.Margin = New System.Windows.Forms.Padding(0)
        Me.chkShowFullKeyboardForPIN.MaximumSize = New System.Drawing.Size(218, 24)
        Me.chkShowFullKeyboardForPIN.MinimumSize = New System.Drawing.Size(96, 12)
        Me.chkShowFullKeyboardForPIN.Name = "chkShowFullKeyboardForPIN"
        Me.chkShowFullKeyboardForPIN.Size = New System.Drawing.Size(198, 15)
        Me.chkShowFullKeyboardForPIN.TabIndex = 9
        Me.chkShowFullKeyboardForPIN.Text = "Show Full Keyboard for PIN entry"
        '
        'chkShowOpenApp
        '
        Me.chkShowOpenApp.AutoSize = True
        Me.chkShowOpenApp.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.chkShowOpenApp.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.chkShowOpenApp.Checked = False
        Me.chkShowOpenApp.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkShowOpenApp.Location = New System.Drawing.Point(6, 86)
        Me.chkShowOpenApp.Margin = New System.Windows.Forms.Padding(0)
        Me.chkShowOpenApp.MaximumSize = New System.Drawing.Size(218, 24)
        Me.chkShowOpenApp.MinimumSize = New System.Drawing.Size(96, 12)
        Me.chkShowOpenApp.Name = "chkShowOpenApp"
        Me.chkShowOpenApp.Size = New System.Drawing.Size(198, 15)
        Me.chkShowOpenApp.TabIndex = 10
        Me.chkShowOpenApp.Text = "Show Open App Button"
        '
        'chkMainWindowed
        '
        Me.chkMainWindowed.AutoSize = True
        Me.chkMainWindowed.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.chkMainWindowed.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.chkMainWindowed.Checked = False
        Me.chkMainWindowed.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkMainWindowed.Location = New System.Drawing.Point(226, 86)
        Me.chkMainWindowed.Margin = New System.Windows.Forms.Padding(0)
        Me.chkMainWindowed.MaximumSize = New System.Drawing.Size(218, 24)
        Me.chkMainWindowed.MinimumSize = New System.Drawing.Size(96, 12)
        Me.chkMainWindowed.Name = "chkMainWindowed"
        Me.chkMainWindowed.Size = New System.Drawing.Size(198, 15)
        Me.chkMainWindowed.TabIndex = 11
        Me.chkMainWindowed.Text = "Main Screen Windowed"
        '
        'chkShowHelpButton
        '
        Me.chkShowHelpButton.AutoSize = True
        Me.chkShowHelpButton.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.chkShowHelpButton.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.chkShowHelpButton.Checked = False
        Me.chkShowHelpButton.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkShowHelpButton.Location = New System.Drawing.Point(6, 102)
        Me.chkShowHelpButton.Margin = New System.Windows.Forms.Padding(0)
        Me.chkShowHelpButton.MaximumSize = New System.Drawing.Size(218, 24)
        Me.chkShowHelpButton.MinimumSize = New System.Drawing.Size(96, 12)
        Me.chkShowHelpButton.Name = "chkShowHelpButton"
        Me.chkShowHelpButton.Size = New System.Drawing.Size(198, 15)
        Me.chkShowHelpButton.TabIndex = 12
        Me.chkShowHelpButton.Text = "Show Help button"
        '
        'chkShowOpenMustering
        '
        Me.chkShowOpenMustering.AutoSize = True
        Me.chkShowOpenMustering.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.chkShowOpenMustering.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.chkShowOpenMustering.Checked = False
        Me.chkShowOpenMustering.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkShowOpenMustering.Location = New System.Drawing.Point(226, 102)
        Me.chkShowOpenMustering.Margin = New System.Windows.Forms.Padding(0)
        Me.chkShowOpenMustering.MaximumSize = New System.Drawing.Size(218, 24)
        Me.chkShowOpenMustering.MinimumSize = New System.Drawing.Size(96, 12)
        Me.chkShowOpenMustering.Name = "chkShowOpenMustering"
        Me.chkShowOpenMustering.Size = New System.Drawing.Size(198, 15)
        Me.chkShowOpenMustering.TabIndex = 13
        Me.chkShowOpenMustering.Text = "Show Open Mustering Button"
        '
        'chkAllowFaceID
        '
        Me.chkAllowFaceID.AutoSize = True
        Me.chkAllowFaceID.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.chkAllowFaceID.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.chkAllowFaceID.Checked = False
        Me.chkAllowFaceID.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkAllowFaceID.Location = New System.Drawing.Point(6, 118)
        Me.chkAllowFaceID.Margin = New System.Windows.Forms.Padding(0)
        Me.chkAllowFaceID.MaximumSize = New System.Drawing.Size(218, 24)
        Me.chkAllowFaceID.MinimumSize = New System.Drawing.Size(96, 12)
        Me.chkAllowFaceID.Name = "chkAllowFaceID"
        Me.chkAllowFaceID.Size = New System.Drawing.Size(198, 15)
        Me.chkAllowFaceID.TabIndex = 14
        Me.chkAllowFaceID.Text = "Allow Face ID"
        '
        'Label3
        '
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(6, 138)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(140, 13)
        Me.Label3.TabIndex = 15
        Me.Label3.Text = "Preferred Login Mode"
        '
        'cmbPreferredEmployeeLoginMode
        '
        Me.cmbPreferredEmployeeLoginMode.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbPreferredEmployeeLoginMode.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbPreferredEmployeeLoginMode.FormattingEnabled = True
        Me.cmbPreferredEmployeeLoginMode.Location = New System.Drawing.Point(150, 135)
        Me.cmbPreferredEmployeeLoginMode.Name = "cmbPreferredEmployeeLoginMode"
        Me.cmbPreferredEmployeeLoginMode.Size = New System.Drawing.Size(150, 21)
        Me.cmbPreferredEmployeeLoginMode.TabIndex = 16
        '
        'lblDefaultLocale
        '
        Me.lblDefaultLocale.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDefaultLocale.Location = New System.Drawing.Point(6, 162)
        Me.lblDefaultLocale.Name = "lblDefaultLocale"
        Me.lblDefaultLocale.Size = New System.Drawing.Size(140, 13)
        Me.lblDefaultLocale.TabIndex = 17
        Me.lblDefaultLocale.Text = "Default Language"
        '
        'cmbDefaultLocale
        '
        Me.cmbDefaultLocale.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbDefaultLocale.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbDefaultLocale.FormattingEnabled = True
        Me.cmbDefaultLocale.Location = New System.Drawing.Point(150, 159)
        Me.cmbDefaultLocale.Name = "cmbDefaultLocale"
        Me.cmbDefaultLocale.Size = New System.Drawing.Size(150, 21)
        Me.cmbDefaultLocale.TabIndex = 18
        '
        'tabStatus
        '
        Me.tabStatus.AutoScroll = True
        Me.tabStatus.BackColor = System.Drawing.Color.White
        Me.tabStatus.Controls.Add(Me.lblComment)
        Me.tabStatus.Controls.Add(Me.txtComment)
        Me.tabStatus.Controls.Add(Me.lblAutoLogOf)
        Me.tabStatus.Controls.Add(Me.txtAutoLogOff)
        Me.tabStatus.Controls.Add(Me.lblAutoLogOffSec)
        Me.tabStatus.Controls.Add(Me.chkShowCustomerSelection)
        Me.tabStatus.Controls.Add(Me.chkShowUserPicture)
        Me.tabStatus.Controls.Add(Me.chkShowPaidUnPaid)
        Me.tabStatus.Controls.Add(Me.chkRequireComment)
        Me.tabStatus.Controls.Add(Me.chkShowTimeRecords)
        Me.tabStatus.Controls.Add(Me.chkShowNotes)
        Me.tabStatus.Controls.Add(Me.chkPromptLocationForStatusUpdate)
        Me.tabStatus.Controls.Add(Me.chkRequireLocationForStatusUpdate)
        Me.tabStatus.Controls.Add(Me.chkClearLocationIfStatusIsSetToClear)
        Me.tabStatus.Controls.Add(Me.chkStatusComment)
        Me.tabStatus.Controls.Add(Me.chkAskStaffQuestions)
        Me.tabStatus.Controls.Add(Me.chkAutoConfirmStaff)
        Me.tabStatus.Controls.Add(Me.chkSkipStatusUpdate)
        Me.tabStatus.Controls.Add(Me.cmbStaffQuestionProfile)
        Me.tabStatus.Controls.Add(Me.lblDefaultLocationStatus)
        Me.tabStatus.Controls.Add(Me.cmbShowLocationSelection)
        Me.tabStatus.Controls.Add(Me.lblWhenChangingStatus)
        Me.tabStatus.Controls.Add(Me.pnlWhenChangingStatus)
        Me.tabStatus.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tabStatus.Location = New System.Drawing.Point(4, 21)
        Me.tabStatus.Name = "tabStatus"
        Me.tabStatus.Size = New System.Drawing.Size(442, 200)
        Me.tabStatus.TabIndex = 2
        Me.tabStatus.Text = "Status"
        '
        'lblComment
        '
        Me.lblComment.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblComment.Location = New System.Drawing.Point(6, 6)
        Me.lblComment.Name = "lblComment"
        Me.lblComment.Size = New System.Drawing.Size(300, 13)
        Me.lblComment.TabIndex = 0
        Me.lblComment.Text = "Comment to be Added with each Status Change:"
        '
        'txtComment
        '
        Me.txtComment.BackColor = System.Drawing.SystemColors.Window
        Me.txtComment.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtComment.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtComment.Location = New System.Drawing.Point(6, 20)
        Me.txtComment.MaxLength = 100
        Me.txtComment.Name = "txtComment"
        Me.txtComment.Size = New System.Drawing.Size(295, 20)
        Me.txtComment.TabIndex = 1
        Me.txtComment.Text = "Kiosk Punch"
        '
        'lblAutoLogOf
        '
        Me.lblAutoLogOf.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAutoLogOf.Location = New System.Drawing.Point(6, 44)
        Me.lblAutoLogOf.Name = "lblAutoLogOf"
        Me.lblAutoLogOf.Size = New System.Drawing.Size(170, 13)
        Me.lblAutoLogOf.TabIndex = 2
        Me.lblAutoLogOf.Text = "Automatic logoff user after:"
        '
        'txtAutoLogOff
        '
        Me.txtAutoLogOff.BackColor = System.Drawing.SystemColors.Window
        Me.txtAutoLogOff.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtAutoLogOff.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtAutoLogOff.Location = New System.Drawing.Point(176, 42)
        Me.txtAutoLogOff.MaxLength = 4
        Me.txtAutoLogOff.Name = "txtAutoLogOff"
        Me.txtAutoLogOff.Size = New System.Drawing.Size(39, 20)
        Me.txtAutoLogOff.TabIndex = 3
        Me.txtAutoLogOff.Text = "60"
        '
        'lblAutoLogOffSec
        '
        Me.lblAutoLogOffSec.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAutoLogOffSec.Location = New System.Drawing.Point(218, 44)
        Me.lblAutoLogOffSec.Name = "lblAutoLogOffSec"
        Me.lblAutoLogOffSec.Size = New System.Drawing.Size(30, 13)
        Me.lblAutoLogOffSec.TabIndex = 4
        Me.lblAutoLogOffSec.Text = "sec"
        '
        'chkShowCustomerSelection
        '
        Me.chkShowCustomerSelection.AutoSize = True
        Me.chkShowCustomerSelection.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.chkShowCustomerSelection.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.chkShowCustomerSelection.Checked = False
        Me.chkShowCustomerSelection.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkShowCustomerSelection.Location = New System.Drawing.Point(6, 64)
        Me.chkShowCustomerSelection.Margin = New System.Windows.Forms.Padding(0)
        Me.chkShowCustomerSelection.MaximumSize = New System.Drawing.Size(218, 24)
        Me.chkShowCustomerSelection.MinimumSize = New System.Drawing.Size(96, 12)
        Me.chkShowCustomerSelection.Name = "chkShowCustomerSelection"
        Me.chkShowCustomerSelection.Size = New System.Drawing.Size(198, 15)
        Me.chkShowCustomerSelection.TabIndex = 5
        Me.chkShowCustomerSelection.Text = "Customer Selection"
        '
        'chkShowUserPicture
        '
        Me.chkShowUserPicture.AutoSize = True
        Me.chkShowUserPicture.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.chkShowUserPicture.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.chkShowUserPicture.Checked = False
        Me.chkShowUserPicture.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkShowUserPicture.Location = New System.Drawing.Point(226, 64)
        Me.chkShowUserPicture.Margin = New System.Windows.Forms.Padding(0)
        Me.chkShowUserPicture.MaximumSize = New System.Drawing.Size(218, 24)
        Me.chkShowUserPicture.MinimumSize = New System.Drawing.Size(96, 12)
        Me.chkShowUserPicture.Name = "chkShowUserPicture"
        Me.chkShowUserPicture.Size = New System.Drawing.Size(198, 15)
        Me.chkShowUserPicture.TabIndex = 6
        Me.chkShowUserPicture.Text = "Show User Picture"
        '
        'chkShowPaidUnPaid
        '
        Me.chkShowPaidUnPaid.AutoSize = True
        Me.chkShowPaidUnPaid.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.chkShowPaidUnPaid.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.chkShowPaidUnPaid.Checked = False
        Me.chkShowPaidUnPaid.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkShowPaidUnPaid.Location = New System.Drawing.Point(6, 80)
        Me.chkShowPaidUnPaid.Margin = New System.Windows.Forms.Padding(0)
        Me.chkShowPaidUnPaid.MaximumSize = New System.Drawing.Size(218, 24)
        Me.chkShowPaidUnPaid.MinimumSize = New System.Drawing.Size(96, 12)
        Me.chkShowPaidUnPaid.Name = "chkShowPaidUnPaid"
        Me.chkShowPaidUnPaid.Size = New System.Drawing.Size(198, 15)
        Me.chkShowPaidUnPaid.TabIndex = 7
        Me.chkShowPaidUnPaid.Text = "Show Paid/Unpaid in Other Status Screen"
        '
        'chkRequireComment
        '
        Me.chkRequireComment.AutoSize = True
        Me.chkRequireComment.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.chkRequireComment.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.chkRequireComment.Checked = False
        Me.chkRequireComment.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkRequireComment.Location = New System.Drawing.Point(226, 80)
        Me.chkRequireComment.Margin = New System.Windows.Forms.Padding(0)
        Me.chkRequireComment.MaximumSize = New System.Drawing.Size(218, 24)
        Me.chkRequireComment.MinimumSize = New System.Drawing.Size(96, 12)
        Me.chkRequireComment.Name = "chkRequireComment"
        Me.chkRequireComment.Size = New System.Drawing.Size(198, 15)
        Me.chkRequireComment.TabIndex = 8
        Me.chkRequireComment.Text = "Require Comment when Changing Status"
        '
        'chkShowTimeRecords
        '
        Me.chkShowTimeRecords.AutoSize = True
        Me.chkShowTimeRecords.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.chkShowTimeRecords.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.chkShowTimeRecords.Checked = False
        Me.chkShowTimeRecords.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkShowTimeRecords.Location = New System.Drawing.Point(6, 96)
        Me.chkShowTimeRecords.Margin = New System.Windows.Forms.Padding(0)
        Me.chkShowTimeRecords.MaximumSize = New System.Drawing.Size(218, 24)
        Me.chkShowTimeRecords.MinimumSize = New System.Drawing.Size(96, 12)
        Me.chkShowTimeRecords.Name = "chkShowTimeRecords"
        Me.chkShowTimeRecords.Size = New System.Drawing.Size(198, 15)
        Me.chkShowTimeRecords.TabIndex = 9
        Me.chkShowTimeRecords.Text = "Show Time Records"
        '
        'chkShowNotes
        '
        Me.chkShowNotes.AutoSize = True
        Me.chkShowNotes.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.chkShowNotes.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.chkShowNotes.Checked = False
        Me.chkShowNotes.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkShowNotes.Location = New System.Drawing.Point(226, 96)
        Me.chkShowNotes.Margin = New System.Windows.Forms.Padding(0)
        Me.chkShowNotes.MaximumSize = New System.Drawing.Size(218, 24)
        Me.chkShowNotes.MinimumSize = New System.Drawing.Size(96, 12)
        Me.chkShowNotes.Name = "chkShowNotes"
        Me.chkShowNotes.Size = New System.Drawing.Size(198, 15)
        Me.chkShowNotes.TabIndex = 10
        Me.chkShowNotes.Text = "Show Notes Button when Changing Status"
        '
        'chkPromptLocationForStatusUpdate
        '
        Me.chkPromptLocationForStatusUpdate.AutoSize = True
        Me.chkPromptLocationForStatusUpdate.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.chkPromptLocationForStatusUpdate.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.chkPromptLocationForStatusUpdate.Checked = False
        Me.chkPromptLocationForStatusUpdate.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkPromptLocationForStatusUpdate.Location = New System.Drawing.Point(6, 112)
        Me.chkPromptLocationForStatusUpdate.Margin = New System.Windows.Forms.Padding(0)
        Me.chkPromptLocationForStatusUpdate.MaximumSize = New System.Drawing.Size(218, 24)
        Me.chkPromptLocationForStatusUpdate.MinimumSize = New System.Drawing.Size(96, 12)
        Me.chkPromptLocationForStatusUpdate.Name = "chkPromptLocationForStatusUpdate"
        Me.chkPromptLocationForStatusUpdate.Size = New System.Drawing.Size(198, 15)
        Me.chkPromptLocationForStatusUpdate.TabIndex = 11
        Me.chkPromptLocationForStatusUpdate.Text = "Prompt for Location when Changing Status"
        '
        'chkRequireLocationForStatusUpdate
        '
        Me.chkRequireLocationForStatusUpdate.AutoSize = True
        Me.chkRequireLocationForStatusUpdate.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.chkRequireLocationForStatusUpdate.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.chkRequireLocationForStatusUpdate.Checked = False
        Me.chkRequireLocationForStatusUpdate.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkRequireLocationForStatusUpdate.Location = New System.Drawing.Point(226, 112)
        Me.chkRequireLocationForStatusUpdate.Margin = New System.Windows.Forms.Padding(0)
        Me.chkRequireLocationForStatusUpdate.MaximumSize = New System.Drawing.Size(218, 24)
        Me.chkRequireLocationForStatusUpdate.MinimumSize = New System.Drawing.Size(96, 12)
        Me.chkRequireLocationForStatusUpdate.Name = "chkRequireLocationForStatusUpdate"
        Me.chkRequireLocationForStatusUpdate.Size = New System.Drawing.Size(198, 15)
        Me.chkRequireLocationForStatusUpdate.TabIndex = 12
        Me.chkRequireLocationForStatusUpdate.Text = "Require Location when Changing Status"
        '
        'chkClearLocationIfStatusIsSetToClear
        '
        Me.chkClearLocationIfStatusIsSetToClear.AutoSize = True
        Me.chkClearLocationIfStatusIsSetToClear.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.chkClearLocationIfStatusIsSetToClear.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.chkClearLocationIfStatusIsSetToClear.Checked = False
        Me.chkClearLocationIfStatusIsSetToClear.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkClearLocationIfStatusIsSetToClear.Location = New System.Drawing.Point(6, 128)
        Me.chkClearLocationIfStatusIsSetToClear.Margin = New System.Windows.Forms.Padding(0)
        Me.chkClearLocationIfStatusIsSetToClear.MaximumSize = New System.Drawing.Size(218, 24)
        Me.chkClearLocationIfStatusIsSetToClear.MinimumSize = New System.Drawing.Size(96, 12)
        Me.chkClearLocationIfStatusIsSetToClear.Name = "chkClearLocationIfStatusIsSetToClear"
        Me.chkClearLocationIfStatusIsSetToClear.Size = New System.Drawing.Size(198, 15)
        Me.chkClearLocationIfStatusIsSetToClear.TabIndex = 13
        Me.chkClearLocationIfStatusIsSetToClear.Text = "Clear location if status is set to clear"
        '
        'chkStatusComment
        '
        Me.chkStatusComment.AutoSize = True
        Me.chkStatusComment.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.chkStatusComment.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.chkStatusComment.Checked = False
        Me.chkStatusComment.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkStatusComment.Location = New System.Drawing.Point(226, 128)
        Me.chkStatusComment.Margin = New System.Windows.Forms.Padding(0)
        Me.chkStatusComment.MaximumSize = New System.Drawing.Size(218, 24)
        Me.chkStatusComment.MinimumSize = New System.Drawing.Size(96, 12)
        Me.chkStatusComment.Name = "chkStatusComment"
        Me.chkStatusComment.Size = New System.Drawing.Size(198, 15)
        Me.chkStatusComment.TabIndex = 14
        Me.chkStatusComment.Text = "Status Comment"
        '
        'chkAskStaffQuestions
        '
        Me.chkAskStaffQuestions.AutoSize = True
        Me.chkAskStaffQuestions.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.chkAskStaffQuestions.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.chkAskStaffQuestions.Checked = False
        Me.chkAskStaffQuestions.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkAskStaffQuestions.Location = New System.Drawing.Point(6, 144)
        Me.chkAskStaffQuestions.Margin = New System.Windows.Forms.Padding(0)
        Me.chkAskStaffQuestions.MaximumSize = New System.Drawing.Size(218, 24)
        Me.chkAskStaffQuestions.MinimumSize = New System.Drawing.Size(96, 12)
        Me.chkAskStaffQuestions.Name = "chkAskStaffQuestions"
        Me.chkAskStaffQuestions.Size = New System.Drawing.Size(198, 15)
        Me.chkAskStaffQuestions.TabIndex = 15
        Me.chkAskStaffQuestions.Text = "Ask Staff Questions"
        '
        'chkAutoConfirmStaff
        '
        Me.chkAutoConfirmStaff.AutoSize = True
        Me.chkAutoConfirmStaff.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.chkAutoConfirmStaff.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.chkAutoConfirmStaff.Checked = False
        Me.chkAutoConfirmStaff.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkAutoConfirmStaff.Location = New System.Drawing.Point(226, 144)
        Me.chkAutoConfirmStaff.Margin = New System.Windows.Forms.Padding(0)
        Me.chkAutoConfirmStaff.MaximumSize = New System.Drawing.Size(218, 24)
        Me.chkAutoConfirmStaff.MinimumSize = New System.Drawing.Size(96, 12)
        Me.chkAutoConfirmStaff.Name = "chkAutoConfirmStaff"
        Me.chkAutoConfirmStaff.Size = New System.Drawing.Size(198, 15)
        Me.chkAutoConfirmStaff.TabIndex = 16
        Me.chkAutoConfirmStaff.Text = "Auto Confirm Staff"
        '
        'chkSkipStatusUpdate
        '
        Me.chkSkipStatusUpdate.AutoSize = True
        Me.chkSkipStatusUpdate.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.chkSkipStatusUpdate.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.chkSkipStatusUpdate.Checked = False
        Me.chkSkipStatusUpdate.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkSkipStatusUpdate.Location = New System.Drawing.Point(6, 160)
        Me.chkSkipStatusUpdate.Margin = New System.Windows.Forms.Padding(0)
        Me.chkSkipStatusUpdate.MaximumSize = New System.Drawing.Size(218, 24)
        Me.chkSkipStatusUpdate.MinimumSize = New System.Drawing.Size(96, 12)
        Me.chkSkipStatusUpdate.Name = "chkSkipStatusUpdate"
        Me.chkSkipStatusUpdate.Size = New System.Drawing.Size(198, 15)
        Me.chkSkipStatusUpdate.TabIndex = 17
        Me.chkSkipStatusUpdate.Text = "Skip Status Update"
        '
        'lblDefaultLocationStatus
        '
        Me.lblDefaultLocationStatus.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDefaultLocationStatus.Location = New System.Drawing.Point(6, 180)
        Me.lblDefaultLocationStatus.Name = "lblDefaultLocationStatus"
        Me.lblDefaultLocationStatus.Size = New System.Drawing.Size(140, 13)
        Me.lblDefaultLocationStatus.TabIndex = 18
        Me.lblDefaultLocationStatus.Text = "Location Selection"
        '
        'cmbShowLocationSelection
        '
        Me.cmbShowLocationSelection.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbShowLocationSelection.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbShowLocationSelection.FormattingEnabled = True
        Me.cmbShowLocationSelection.Location = New System.Drawing.Point(150, 177)
        Me.cmbShowLocationSelection.Name = "cmbShowLocationSelection"
        Me.cmbShowLocationSelection.Size = New System.Drawing.Size(150, 21)
        Me.cmbShowLocationSelection.TabIndex = 19
        '
        'cmbStaffQuestionProfile
        '
        Me.cmbStaffQuestionProfile.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbStaffQuestionProfile.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbStaffQuestionProfile.FormattingEnabled = True
        Me.cmbStaffQuestionProfile.Location = New System.Drawing.Point(310, 177)
        Me.cmbStaffQuestionProfile.Name = "cmbStaffQuestionProfile"
        Me.cmbStaffQuestionProfile.Size = New System.Drawing.Size(120, 21)
        Me.cmbStaffQuestionProfile.TabIndex = 20
        '
        'pnlWhenChangingStatus
        '
        Me.pnlWhenChangingStatus.Controls.Add(Me.chkShowLastUpdatedInLoggedIn)
        Me.pnlWhenChangingStatus.Controls.Add(Me.chkShowCommentInLoggedIn)
        Me.pnlWhenChangingStatus.Controls.Add(Me.chkOnlyAskForInStatuses)
        Me.pnlWhenChangingStatus.Location = New System.Drawing.Point(6, 218)
        Me.pnlWhenChangingStatus.Name = "pnlWhenChangingStatus"
        Me.pnlWhenChangingStatus.Size = New System.Drawing.Size(420, 52)
        Me.pnlWhenChangingStatus.TabIndex = 22
        '
        'lblWhenChangingStatus
        '
        Me.lblWhenChangingStatus.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblWhenChangingStatus.Location = New System.Drawing.Point(6, 204)
        Me.lblWhenChangingStatus.Name = "lblWhenChangingStatus"
        Me.lblWhenChangingStatus.Size = New System.Drawing.Size(200, 13)
        Me.lblWhenChangingStatus.TabIndex = 21
        Me.lblWhenChangingStatus.Text = "When changing status:"
        '
        'chkShowLastUpdatedInLoggedIn
        '
        Me.chkShowLastUpdatedInLoggedIn.AutoSize = True
        Me.chkShowLastUpdatedInLoggedIn.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.chkShowLastUpdatedInLoggedIn.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.chkShowLastUpdatedInLoggedIn.Checked = False
        Me.chkShowLastUpdatedInLoggedIn.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkShowLastUpdatedInLoggedIn.Location = New System.Drawing.Point(0, 0)
        Me.chkShowLastUpdatedInLoggedIn.Margin = New System.Windows.Forms.Padding(0)
        Me.chkShowLastUpdatedInLoggedIn.MaximumSize = New System.Drawing.Size(218, 24)
        Me.chkShowLastUpdatedInLoggedIn.MinimumSize = New System.Drawing.Size(96, 12)
        Me.chkShowLastUpdatedInLoggedIn.Name = "chkShowLastUpdatedInLoggedIn"
        Me.chkShowLastUpdatedInLoggedIn.Size = New System.Drawing.Size(198, 15)
        Me.chkShowLastUpdatedInLoggedIn.TabIndex = 0
        Me.chkShowLastUpdatedInLoggedIn.Text = "Show Last Updated when Changing Status"
        '
        'chkShowCommentInLoggedIn
        '
        Me.chkShowCommentInLoggedIn.AutoSize = True
        Me.chkShowCommentInLoggedIn.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.chkShowCommentInLoggedIn.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.chkShowCommentInLoggedIn.Checked = False
        Me.chkShowCommentInLoggedIn.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkShowCommentInLoggedIn.Location = New System.Drawing.Point(0, 16)
        Me.chkShowCommentInLoggedIn.Margin = New System.Windows.Forms.Padding(0)
        Me.chkShowCommentInLoggedIn.MaximumSize = New System.Drawing.Size(218, 24)
        Me.chkShowCommentInLoggedIn.MinimumSize = New System.Drawing.Size(96, 12)
        Me.chkShowCommentInLoggedIn.Name = "chkShowCommentInLoggedIn"
        Me.chkShowCommentInLoggedIn.Size = New System.Drawing.Size(198, 15)
        Me.chkShowCommentInLoggedIn.TabIndex = 1
        Me.chkShowCommentInLoggedIn.Text = "Show Existing Comment when Changing Status"
        '
        'chkOnlyAskForInStatuses
        '
        Me.chkOnlyAskForInStatuses.AutoSize = True
        Me.chkOnlyAskForInStatuses.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.chkOnlyAskForInStatuses.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.chkOnlyAskForInStatuses.Checked = False
        Me.chkOnlyAskForInStatuses.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkOnlyAskForInStatuses.Location = New System.Drawing.Point(0, 32)
        Me.chkOnlyAskForInStatuses.Margin = New System.Windows.Forms.Padding(0)
        Me.chkOnlyAskForInStatuses.MaximumSize = New System.Drawing.Size(218, 24)
        Me.chkOnlyAskForInStatuses.MinimumSize = New System.Drawing.Size(96, 12)
        Me.chkOnlyAskForInStatuses.Name = "chkOnlyAskForInStatuses"
        Me.chkOnlyAskForInStatuses.Size = New System.Drawing.Size(198, 15)
        Me.chkOnlyAskForInStatuses.TabIndex = 2
        Me.chkOnlyAskForInStatuses.Text = "Only Ask for In Statuses"
        '
        'TabVisitorManagement
        '
        Me.TabVisitorManagement.Controls.Add(Me.TabControlVisitor)
        Me.TabVisitorManagement.Location = New System.Drawing.Point(4, 21)
        Me.TabVisitorManagement.Name = "TabVisitorManagement"
        Me.TabVisitorManagement.Size = New System.Drawing.Size(442, 200)
        Me.TabVisitorManagement.TabIndex = 3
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
        Me.TabControlVisitor.Controls.Add(Me.tabLabelAlerts)
        Me.TabControlVisitor.Controls.Add(Me.tabIDScanner)
        Me.TabControlVisitor.Controls.Add(Me.tabLanguages)
        Me.TabControlVisitor.Controls.Add(Me.tabSummaryPage)
        Me.TabControlVisitor.Controls.Add(Me.tabScreeningSettings)
        Me.TabControlVisitor.Controls.Add(Me.tabScreeningAdvanced)
        Me.TabControlVisitor.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TabControlVisitor.Location = New System.Drawing.Point(0, 0)
        Me.TabControlVisitor.Name = "TabControlVisitor"
        Me.TabControlVisitor.SelectedIndex = 0
        Me.TabControlVisitor.Size = New System.Drawing.Size(442, 200)
        Me.TabControlVisitor.TabIndex = 0
        '
        'tabGuests
        '
        Me.tabGuests.AutoScroll = True
        Me.tabGuests.BackColor = System.Drawing.Color.White
        Me.tabGuests.Controls.Add(Me.chkAllowOnlyAlphabetsInVisitorNameSearch)
        Me.tabGuests.Controls.Add(Me.chkUseStartsWithSearch)
        Me.tabGuests.Controls.Add(Me.txtWatchlistEmail)
        Me.tabGuests.Controls.Add(Me.txtAnonymousVisitorName)
        Me.tabGuests.Controls.Add(Me.lblAnonymousEmployee)
        Me.tabGuests.Controls.Add(Me.chkAnonymousVisitorName)
        Me.tabGuests.Controls.Add(Me.chkSendWelcomeMessageStaff)
        Me.tabGuests.Controls.Add(Me.chkSendWelcomeMessageVisitor)
        Me.tabGuests.Controls.Add(Me.lblSendWelcomeMessage)
        Me.tabGuests.Controls.Add(Me.lblWatchlistEmail)
        Me.tabGuests.Controls.Add(Me.chkWatchlistEnabled)
        Me.tabGuests.Controls.Add(Me.pnlGuestWhoToSeeDisplayAs)
        Me.tabGuests.Controls.Add(Me.PanelUniqueVisitor)
        Me.tabGuests.Controls.Add(Me.lblUniqueVisitor)
        Me.tabGuests.Controls.Add(Me.chkSignOutEnabled)
        Me.tabGuests.Controls.Add(Me.chkGuestLoginEnabled)
        Me.tabGuests.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tabGuests.Location = New System.Drawing.Point(4, 21)
        Me.tabGuests.Name = "tabGuests"
        Me.tabGuests.Size = New System.Drawing.Size(425, 177)
        Me.tabGuests.TabIndex = 12
        Me.tabGuests.Text = "Visitors"
        '
        'chkAllowOnlyAlphabetsInVisitorNameSearch
        '
        Me.chkAllowOnlyAlphabetsInVisitorNameSearch.AutoSize = True
        Me.chkAllowOnlyAlphabetsInVisitorNameSearch.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.chkAllowOnlyAlphabetsInVisitorNameSearch.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.chkAllowOnlyAlphabetsInVisitorNameSearch.Checked = False
        Me.chkAllowOnlyAlphabetsInVisitorNameSearch.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkAllowOnlyAlphabetsInVisitorNameSearch.Location = New System.Drawing.Point(191, 136)
        Me.chkAllowOnlyAlphabetsInVisitorNameSearch.Margin = New System.Windows.Forms.Padding(0)
        Me.chkAllowOnlyAlphabetsInVisitorNameSearch.MaximumSize = New System.Drawing.Size(218, 24)
        Me.chkAllowOnlyAlphabetsInVisitorNameSearch.MinimumSize = New System.Drawing.Size(96, 12)
        Me.chkAllowOnlyAlphabetsInVisitorNameSearch.Name = "chkAllowOnlyAlphabetsInVisitorNameSearch"
        Me.chkAllowOnlyAlphabetsInVisitorNameSearch.Size = New System.Drawing.Size(198, 15)
        Me.chkAllowOnlyAlphabetsInVisitorNameSearch.TabIndex = 14
        Me.chkAllowOnlyAlphabetsInVisitorNameSearch.Text = "Only Letters in Name Search"
        '
        'chkUseStartsWithSearch
        '
        Me.chkUseStartsWithSearch.AutoSize = True
        Me.chkUseStartsWithSearch.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.chkUseStartsWithSearch.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.chkUseStartsWithSearch.Checked = False
        Me.chkUseStartsWithSearch.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkUseStartsWithSearch.Location = New System.Drawing.Point(191, 152)
        Me.chkUseStartsWithSearch.Margin = New System.Windows.Forms.Padding(0)
        Me.chkUseStartsWithSearch.MaximumSize = New System.Drawing.Size(218, 24)
        Me.chkUseStartsWithSearch.MinimumSize = New System.Drawing.Size(96, 12)
        Me.chkUseStartsWithSearch.Name = "chkUseStartsWithSearch"
        Me.chkUseStartsWithSearch.Size = New System.Drawing.Size(198, 15)
        Me.chkUseStartsWithSearch.TabIndex = 15
        Me.chkUseStartsWithSearch.Text = "Search Names by First Letters"
        Me.tabLabelAlerts.Controls.Add(Me.btnResetLabelCount)
        '
        'txtWatchlistEmail
        '
        Me.txtWatchlistEmail.BackColor = System.Drawing.SystemColors.Window
        Me.txtWatchlistEmail.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtWatchlistEmail.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    End Sub

End Class
