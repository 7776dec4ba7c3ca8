Partial Class frmAdmin
	Inherits frmBase

	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.  
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()>
	Private Sub InitializeComponentPart3()
		Me.txtWatchlistEmail.Location = New System.Drawing.Point(280, 33)
		Me.txtWatchlistEmail.Name = "txtWatchlistEmail"
		Me.txtWatchlistEmail.Size = New System.Drawing.Size(109, 20)
		Me.txtWatchlistEmail.TabIndex = 6
		'
		'txtAnonymousVisitorName
		'
		Me.txtAnonymousVisitorName.BackColor = System.Drawing.SystemColors.Window
		Me.txtAnonymousVisitorName.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.txtAnonymousVisitorName.Enabled = False
		Me.txtAnonymousVisitorName.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.txtAnonymousVisitorName.HideSelection = False
		Me.txtAnonymousVisitorName.Location = New System.Drawing.Point(280, 114)
		Me.txtAnonymousVisitorName.Name = "txtAnonymousVisitorName"
		Me.txtAnonymousVisitorName.Size = New System.Drawing.Size(109, 20)
		Me.txtAnonymousVisitorName.TabIndex = 13
		'
		'lblAnonymousEmployee
		'
		Me.lblAnonymousEmployee.Enabled = False
		Me.lblAnonymousEmployee.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblAnonymousEmployee.Location = New System.Drawing.Point(191, 114)
		Me.lblAnonymousEmployee.Name = "lblAnonymousEmployee"
		Me.lblAnonymousEmployee.Size = New System.Drawing.Size(88, 15)
		Me.lblAnonymousEmployee.TabIndex = 12
		Me.lblAnonymousEmployee.Text = "Anonymous Name"
		Me.lblAnonymousEmployee.TextAlign = System.Drawing.ContentAlignment.TopRight
		'
		'chkAnonymousVisitorName
		'
		Me.chkAnonymousVisitorName.AutoSize = True
		Me.chkAnonymousVisitorName.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
		Me.chkAnonymousVisitorName.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
		Me.chkAnonymousVisitorName.Checked = False
		Me.chkAnonymousVisitorName.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.chkAnonymousVisitorName.Location = New System.Drawing.Point(208, 100)
		Me.chkAnonymousVisitorName.Margin = New System.Windows.Forms.Padding(0)
		Me.chkAnonymousVisitorName.MaximumSize = New System.Drawing.Size(225, 24)
		Me.chkAnonymousVisitorName.MinimumSize = New System.Drawing.Size(96, 12)
		Me.chkAnonymousVisitorName.Name = "chkAnonymousVisitorName"
		Me.chkAnonymousVisitorName.Size = New System.Drawing.Size(150, 15)
		Me.chkAnonymousVisitorName.TabIndex = 11
		Me.chkAnonymousVisitorName.Text = "Anonymous Visitor"
		'
		'chkSendWelcomeMessageStaff
		'
		Me.chkSendWelcomeMessageStaff.AutoSize = True
		Me.chkSendWelcomeMessageStaff.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
		Me.chkSendWelcomeMessageStaff.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
		Me.chkSendWelcomeMessageStaff.Checked = False
		Me.chkSendWelcomeMessageStaff.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.chkSendWelcomeMessageStaff.Location = New System.Drawing.Point(226, 81)
		Me.chkSendWelcomeMessageStaff.Margin = New System.Windows.Forms.Padding(0)
		Me.chkSendWelcomeMessageStaff.MaximumSize = New System.Drawing.Size(200, 24)
		Me.chkSendWelcomeMessageStaff.MinimumSize = New System.Drawing.Size(96, 12)
		Me.chkSendWelcomeMessageStaff.Name = "chkSendWelcomeMessageStaff"
		Me.chkSendWelcomeMessageStaff.Size = New System.Drawing.Size(96, 15)
		Me.chkSendWelcomeMessageStaff.TabIndex = 10
		Me.chkSendWelcomeMessageStaff.Text = "For Staff"
		'
		'chkSendWelcomeMessageVisitor
		'
		Me.chkSendWelcomeMessageVisitor.AutoSize = True
		Me.chkSendWelcomeMessageVisitor.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
		Me.chkSendWelcomeMessageVisitor.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
		Me.chkSendWelcomeMessageVisitor.Checked = False
		Me.chkSendWelcomeMessageVisitor.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.chkSendWelcomeMessageVisitor.Location = New System.Drawing.Point(226, 65)
		Me.chkSendWelcomeMessageVisitor.Margin = New System.Windows.Forms.Padding(0)
		Me.chkSendWelcomeMessageVisitor.MaximumSize = New System.Drawing.Size(200, 24)
		Me.chkSendWelcomeMessageVisitor.MinimumSize = New System.Drawing.Size(96, 12)
		Me.chkSendWelcomeMessageVisitor.Name = "chkSendWelcomeMessageVisitor"
		Me.chkSendWelcomeMessageVisitor.Size = New System.Drawing.Size(110, 15)
		Me.chkSendWelcomeMessageVisitor.TabIndex = 9
		Me.chkSendWelcomeMessageVisitor.Text = "For Visitors"
		'
		'lblSendWelcomeMessage
		'
		Me.lblSendWelcomeMessage.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblSendWelcomeMessage.Location = New System.Drawing.Point(208, 49)
		Me.lblSendWelcomeMessage.Name = "lblSendWelcomeMessage"
		Me.lblSendWelcomeMessage.Size = New System.Drawing.Size(126, 17)
		Me.lblSendWelcomeMessage.TabIndex = 8
		Me.lblSendWelcomeMessage.Text = "Send Welcome Message"
		'
		'lblWatchlistEmail
		'
		Me.lblWatchlistEmail.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblWatchlistEmail.Location = New System.Drawing.Point(196, 33)
		Me.lblWatchlistEmail.Name = "lblWatchlistEmail"
		Me.lblWatchlistEmail.Size = New System.Drawing.Size(83, 15)
		Me.lblWatchlistEmail.TabIndex = 7
		Me.lblWatchlistEmail.Text = "Watchlist Email"
		Me.lblWatchlistEmail.TextAlign = System.Drawing.ContentAlignment.TopRight
		'
		'chkWatchlistEnabled
		'
		Me.chkWatchlistEnabled.AutoSize = True
		Me.chkWatchlistEnabled.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
		Me.chkWatchlistEnabled.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
		Me.chkWatchlistEnabled.Checked = False
		Me.chkWatchlistEnabled.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.chkWatchlistEnabled.Location = New System.Drawing.Point(208, 17)
		Me.chkWatchlistEnabled.Margin = New System.Windows.Forms.Padding(0)
		Me.chkWatchlistEnabled.MaximumSize = New System.Drawing.Size(200, 24)
		Me.chkWatchlistEnabled.MinimumSize = New System.Drawing.Size(96, 12)
		Me.chkWatchlistEnabled.Name = "chkWatchlistEnabled"
		Me.chkWatchlistEnabled.Size = New System.Drawing.Size(140, 15)
		Me.chkWatchlistEnabled.TabIndex = 5
		Me.chkWatchlistEnabled.Text = "Check Watchlist"
		'
		'pnlGuestWhoToSeeDisplayAs
		'
		Me.pnlGuestWhoToSeeDisplayAs.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.pnlGuestWhoToSeeDisplayAs.Location = New System.Drawing.Point(24, 151)
		Me.pnlGuestWhoToSeeDisplayAs.Name = "pnlGuestWhoToSeeDisplayAs"
		Me.pnlGuestWhoToSeeDisplayAs.Size = New System.Drawing.Size(200, 16)
		Me.pnlGuestWhoToSeeDisplayAs.TabIndex = 4
		Me.pnlGuestWhoToSeeDisplayAs.Tag = "unused?"
		Me.pnlGuestWhoToSeeDisplayAs.Visible = False
		'
		'PanelUniqueVisitor
		'
		Me.PanelUniqueVisitor.BackColor = System.Drawing.Color.Transparent
		Me.PanelUniqueVisitor.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.PanelUniqueVisitor.Controls.Add(Me.rbtnGuestUniqueVisitorNameAndPhone)
		Me.PanelUniqueVisitor.Controls.Add(Me.rbtnGuestUniqueVisitorNameAndGovernmentID)
		Me.PanelUniqueVisitor.Controls.Add(Me.rbtnGuestUniqueVisitorNameAndCompany)
		Me.PanelUniqueVisitor.Controls.Add(Me.rbtnGuestUniqueVisitorNameOnly)
		Me.PanelUniqueVisitor.Controls.Add(Me.rbtnGuestUniqueVisitorNameAndDOB)
		Me.PanelUniqueVisitor.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.PanelUniqueVisitor.Location = New System.Drawing.Point(24, 65)
		Me.PanelUniqueVisitor.Margin = New System.Windows.Forms.Padding(0)
		Me.PanelUniqueVisitor.Name = "PanelUniqueVisitor"
		Me.PanelUniqueVisitor.Size = New System.Drawing.Size(164, 85)
		Me.PanelUniqueVisitor.TabIndex = 3
		'
		'rbtnGuestUniqueVisitorNameAndPhone
		'
		Me.rbtnGuestUniqueVisitorNameAndPhone.Anchor = System.Windows.Forms.AnchorStyles.None
		Me.rbtnGuestUniqueVisitorNameAndPhone.AutoSize = True
		Me.rbtnGuestUniqueVisitorNameAndPhone.ImageAlign = System.Drawing.ContentAlignment.BottomCenter
		Me.rbtnGuestUniqueVisitorNameAndPhone.Location = New System.Drawing.Point(26, 50)
		Me.rbtnGuestUniqueVisitorNameAndPhone.Name = "rbtnGuestUniqueVisitorNameAndPhone"
		Me.rbtnGuestUniqueVisitorNameAndPhone.Size = New System.Drawing.Size(122, 17)
		Me.rbtnGuestUniqueVisitorNameAndPhone.TabIndex = 3
		Me.rbtnGuestUniqueVisitorNameAndPhone.Text = "Name and Phone"
		Me.rbtnGuestUniqueVisitorNameAndPhone.UseVisualStyleBackColor = False
		'
		'rbtnGuestUniqueVisitorNameAndGovernmentID
		'
		Me.rbtnGuestUniqueVisitorNameAndGovernmentID.Anchor = System.Windows.Forms.AnchorStyles.None
		Me.rbtnGuestUniqueVisitorNameAndGovernmentID.AutoSize = True
		Me.rbtnGuestUniqueVisitorNameAndGovernmentID.ImageAlign = System.Drawing.ContentAlignment.BottomCenter
		Me.rbtnGuestUniqueVisitorNameAndGovernmentID.Location = New System.Drawing.Point(26, 65)
		Me.rbtnGuestUniqueVisitorNameAndGovernmentID.Name = "rbtnGuestUniqueVisitorNameAndGovernmentID"
		Me.rbtnGuestUniqueVisitorNameAndGovernmentID.Size = New System.Drawing.Size(171, 17)
		Me.rbtnGuestUniqueVisitorNameAndGovernmentID.TabIndex = 4
		Me.rbtnGuestUniqueVisitorNameAndGovernmentID.Text = "Name and Government ID"
		Me.rbtnGuestUniqueVisitorNameAndGovernmentID.UseVisualStyleBackColor = False
		'
		'rbtnGuestUniqueVisitorNameAndCompany
		'
		Me.rbtnGuestUniqueVisitorNameAndCompany.Anchor = System.Windows.Forms.AnchorStyles.None
		Me.rbtnGuestUniqueVisitorNameAndCompany.AutoSize = True
		Me.rbtnGuestUniqueVisitorNameAndCompany.Location = New System.Drawing.Point(26, 35)
		Me.rbtnGuestUniqueVisitorNameAndCompany.Name = "rbtnGuestUniqueVisitorNameAndCompany"
		Me.rbtnGuestUniqueVisitorNameAndCompany.Size = New System.Drawing.Size(137, 17)
		Me.rbtnGuestUniqueVisitorNameAndCompany.TabIndex = 2
		Me.rbtnGuestUniqueVisitorNameAndCompany.Text = "Name and Company"
		Me.rbtnGuestUniqueVisitorNameAndCompany.TextAlign = System.Drawing.ContentAlignment.BottomCenter
		Me.rbtnGuestUniqueVisitorNameAndCompany.UseVisualStyleBackColor = False
		'
		'rbtnGuestUniqueVisitorNameOnly
		'
		Me.rbtnGuestUniqueVisitorNameOnly.Anchor = System.Windows.Forms.AnchorStyles.None
		Me.rbtnGuestUniqueVisitorNameOnly.AutoSize = True
		Me.rbtnGuestUniqueVisitorNameOnly.Checked = True
		Me.rbtnGuestUniqueVisitorNameOnly.Location = New System.Drawing.Point(26, 5)
		Me.rbtnGuestUniqueVisitorNameOnly.Name = "rbtnGuestUniqueVisitorNameOnly"
		Me.rbtnGuestUniqueVisitorNameOnly.Size = New System.Drawing.Size(84, 17)
		Me.rbtnGuestUniqueVisitorNameOnly.TabIndex = 0
		Me.rbtnGuestUniqueVisitorNameOnly.TabStop = True
		Me.rbtnGuestUniqueVisitorNameOnly.Text = "Name only"
		Me.rbtnGuestUniqueVisitorNameOnly.TextAlign = System.Drawing.ContentAlignment.BottomCenter
		Me.rbtnGuestUniqueVisitorNameOnly.UseVisualStyleBackColor = False
		'
		'rbtnGuestUniqueVisitorNameAndDOB
		'
		Me.rbtnGuestUniqueVisitorNameAndDOB.Anchor = System.Windows.Forms.AnchorStyles.None
		Me.rbtnGuestUniqueVisitorNameAndDOB.AutoSize = True
		Me.rbtnGuestUniqueVisitorNameAndDOB.Location = New System.Drawing.Point(26, 20)
		Me.rbtnGuestUniqueVisitorNameAndDOB.Name = "rbtnGuestUniqueVisitorNameAndDOB"
		Me.rbtnGuestUniqueVisitorNameAndDOB.Size = New System.Drawing.Size(162, 17)
		Me.rbtnGuestUniqueVisitorNameAndDOB.TabIndex = 1
		Me.rbtnGuestUniqueVisitorNameAndDOB.Text = "Name and Date of Birth "
		Me.rbtnGuestUniqueVisitorNameAndDOB.TextAlign = System.Drawing.ContentAlignment.BottomCenter
		Me.rbtnGuestUniqueVisitorNameAndDOB.UseVisualStyleBackColor = False
		'
		'lblUniqueVisitor
		'
		Me.lblUniqueVisitor.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblUniqueVisitor.Location = New System.Drawing.Point(24, 50)
		Me.lblUniqueVisitor.Name = "lblUniqueVisitor"
		Me.lblUniqueVisitor.Size = New System.Drawing.Size(146, 15)
		Me.lblUniqueVisitor.TabIndex = 2
		Me.lblUniqueVisitor.Text = "Unique Visitor based on"
		'
		'chkSignOutEnabled
		'
		Me.chkSignOutEnabled.AutoSize = True
		Me.chkSignOutEnabled.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
		Me.chkSignOutEnabled.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
		Me.chkSignOutEnabled.Checked = False
		Me.chkSignOutEnabled.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.chkSignOutEnabled.Location = New System.Drawing.Point(39, 33)
		Me.chkSignOutEnabled.Margin = New System.Windows.Forms.Padding(0)
		Me.chkSignOutEnabled.MaximumSize = New System.Drawing.Size(200, 24)
		Me.chkSignOutEnabled.MinimumSize = New System.Drawing.Size(96, 12)
		Me.chkSignOutEnabled.Name = "chkSignOutEnabled"
		Me.chkSignOutEnabled.Size = New System.Drawing.Size(139, 15)
		Me.chkSignOutEnabled.TabIndex = 1
		Me.chkSignOutEnabled.Text = "Enable Sign Out"
		'
		'chkGuestLoginEnabled
		'
		Me.chkGuestLoginEnabled.AutoSize = True
		Me.chkGuestLoginEnabled.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
		Me.chkGuestLoginEnabled.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
		Me.chkGuestLoginEnabled.Checked = False
		Me.chkGuestLoginEnabled.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.chkGuestLoginEnabled.Location = New System.Drawing.Point(17, 17)
		Me.chkGuestLoginEnabled.Margin = New System.Windows.Forms.Padding(0)
		Me.chkGuestLoginEnabled.MaximumSize = New System.Drawing.Size(200, 24)
		Me.chkGuestLoginEnabled.MinimumSize = New System.Drawing.Size(96, 12)
		Me.chkGuestLoginEnabled.Name = "chkGuestLoginEnabled"
		Me.chkGuestLoginEnabled.Size = New System.Drawing.Size(130, 15)
		Me.chkGuestLoginEnabled.TabIndex = 0
		Me.chkGuestLoginEnabled.Text = "Enable Sign In"
		'
		'tabGuestAdvancedOptions
		'
		Me.tabGuestAdvancedOptions.AutoScroll = True
		Me.tabGuestAdvancedOptions.BackColor = System.Drawing.Color.White
		Me.tabGuestAdvancedOptions.Controls.Add(Me.cmbGuestLocations)
		Me.tabGuestAdvancedOptions.Controls.Add(Me.cmbGuestGroups)
		Me.tabGuestAdvancedOptions.Controls.Add(Me.lblGuestStatusesAfterPreregistered)
		Me.tabGuestAdvancedOptions.Controls.Add(Me.cmbGuestStatusesAfterPreregistered)
		Me.tabGuestAdvancedOptions.Controls.Add(Me.lblConfirmSec)
		Me.tabGuestAdvancedOptions.Controls.Add(Me.nudHereToSeeMinSearchChars)
		Me.tabGuestAdvancedOptions.Controls.Add(Me.nudSignOutMinSearchChars)
		Me.tabGuestAdvancedOptions.Controls.Add(Me.lblQuestionTimeoutSec)
		Me.tabGuestAdvancedOptions.Controls.Add(Me.numGuestCancelTimeout)
		Me.tabGuestAdvancedOptions.Controls.Add(Me.numGuestQuestionTimeout)
		Me.tabGuestAdvancedOptions.Controls.Add(Me.numGuestConfirmTimeout)
		Me.tabGuestAdvancedOptions.Controls.Add(Me.cboGuestStatusOut)
		Me.tabGuestAdvancedOptions.Controls.Add(Me.lblGuestStatusOut)
		Me.tabGuestAdvancedOptions.Controls.Add(Me.radioGuestShowSignInOutButtons)
		Me.tabGuestAdvancedOptions.Controls.Add(Me.radioGuestShowStatusButtons)
		Me.tabGuestAdvancedOptions.Controls.Add(Me.lblHereToSeeSearchLimit)
		Me.tabGuestAdvancedOptions.Controls.Add(Me.lblSignOutSearchLimit)
		Me.tabGuestAdvancedOptions.Controls.Add(Me.chkShowHereListOnSearch)
		Me.tabGuestAdvancedOptions.Controls.Add(Me.chkShowSignOutListOnSearch)
		Me.tabGuestAdvancedOptions.Controls.Add(Me.chkFilterSignOutByLocation)
		Me.tabGuestAdvancedOptions.Controls.Add(Me.lblGuestLocations)
		Me.tabGuestAdvancedOptions.Controls.Add(Me.lblGuestGroups)
		Me.tabGuestAdvancedOptions.Controls.Add(Me.lblGuestStatuses)
		Me.tabGuestAdvancedOptions.Controls.Add(Me.lblUserTypes)
		Me.tabGuestAdvancedOptions.Controls.Add(Me.chkGuestKeyStroketoOpenMainScreen)
		Me.tabGuestAdvancedOptions.Controls.Add(Me.chkGuestSignInHiddenBackClickable)
		Me.tabGuestAdvancedOptions.Controls.Add(Me.chkGuestSignInHideBackButton)
		Me.tabGuestAdvancedOptions.Controls.Add(Me.chkHideBackButtonOnCancel)
		Me.tabGuestAdvancedOptions.Controls.Add(Me.chkGuestSignOutAutoConfirmEnabled)
		Me.tabGuestAdvancedOptions.Controls.Add(Me.chkGuestSignInAutoConfirmEnabled)
		Me.tabGuestAdvancedOptions.Controls.Add(Me.cboGuestStatusIn)
		Me.tabGuestAdvancedOptions.Controls.Add(Me.lblGuestStatusIn)
		Me.tabGuestAdvancedOptions.Controls.Add(Me.chkGuestUseUserLogin)
		Me.tabGuestAdvancedOptions.Controls.Add(Me.lblQuestionTimeout)
		Me.tabGuestAdvancedOptions.Controls.Add(Me.lblConfirmTimeout)
		Me.tabGuestAdvancedOptions.Controls.Add(Me.lblCancelTimeout)
		Me.tabGuestAdvancedOptions.Controls.Add(Me.lblCancelTimeoutSec)
		Me.tabGuestAdvancedOptions.Controls.Add(Me.cmbGuestStatuses)
		Me.tabGuestAdvancedOptions.Controls.Add(Me.cmbUserTypes)
		Me.tabGuestAdvancedOptions.Location = New System.Drawing.Point(4, 21)
		Me.tabGuestAdvancedOptions.Name = "tabGuestAdvancedOptions"
		Me.tabGuestAdvancedOptions.Size = New System.Drawing.Size(425, 177)
		Me.tabGuestAdvancedOptions.TabIndex = 13
		Me.tabGuestAdvancedOptions.Text = "Advanced Options"
		'
		'cmbGuestLocations
		'
		Me.cmbGuestLocations.BorderItemColor = System.Drawing.SystemColors.Window
		Me.cmbGuestLocations.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
		Me.cmbGuestLocations.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.cmbGuestLocations.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cmbGuestLocations.FormattingEnabled = True
		Me.cmbGuestLocations.Location = New System.Drawing.Point(271, 105)
		Me.cmbGuestLocations.Name = "cmbGuestLocations"
		Me.cmbGuestLocations.SelectedItemName = Nothing
		Me.cmbGuestLocations.SelectedItemTag = Nothing
		Me.cmbGuestLocations.Size = New System.Drawing.Size(95, 21)
		Me.cmbGuestLocations.TabIndex = 22
		'
		'cmbGuestGroups
		'
		Me.cmbGuestGroups.BorderItemColor = System.Drawing.SystemColors.Window
		Me.cmbGuestGroups.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
		Me.cmbGuestGroups.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.cmbGuestGroups.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cmbGuestGroups.FormattingEnabled = True
		Me.cmbGuestGroups.Location = New System.Drawing.Point(271, 93)
		Me.cmbGuestGroups.Name = "cmbGuestGroups"
		Me.cmbGuestGroups.SelectedItemName = Nothing
		Me.cmbGuestGroups.SelectedItemTag = Nothing
		Me.cmbGuestGroups.Size = New System.Drawing.Size(95, 21)
		Me.cmbGuestGroups.TabIndex = 20
		'
		'lblGuestStatusesAfterPreregistered
		'
		Me.lblGuestStatusesAfterPreregistered.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblGuestStatusesAfterPreregistered.Location = New System.Drawing.Point(192, 81)
		Me.lblGuestStatusesAfterPreregistered.Name = "lblGuestStatusesAfterPreregistered"
		Me.lblGuestStatusesAfterPreregistered.Size = New System.Drawing.Size(70, 10)
		Me.lblGuestStatusesAfterPreregistered.TabIndex = 17
		Me.lblGuestStatusesAfterPreregistered.Text = "Preregistered"
		Me.lblGuestStatusesAfterPreregistered.TextAlign = System.Drawing.ContentAlignment.TopRight
		'
		'cmbGuestStatusesAfterPreregistered
		'
		Me.cmbGuestStatusesAfterPreregistered.BackColor = System.Drawing.SystemColors.Window
		Me.cmbGuestStatusesAfterPreregistered.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.cmbGuestStatusesAfterPreregistered.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cmbGuestStatusesAfterPreregistered.FormattingEnabled = True
		Me.cmbGuestStatusesAfterPreregistered.Items.AddRange(New Object() {"None"})
		Me.cmbGuestStatusesAfterPreregistered.Location = New System.Drawing.Point(271, 81)
		Me.cmbGuestStatusesAfterPreregistered.Name = "cmbGuestStatusesAfterPreregistered"
		Me.cmbGuestStatusesAfterPreregistered.Size = New System.Drawing.Size(95, 21)
		Me.cmbGuestStatusesAfterPreregistered.TabIndex = 18
		'
		'lblConfirmSec
		'
		Me.lblConfirmSec.AutoSize = True
		Me.lblConfirmSec.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblConfirmSec.Location = New System.Drawing.Point(152, 152)
		Me.lblConfirmSec.Name = "lblConfirmSec"
		Me.lblConfirmSec.Size = New System.Drawing.Size(27, 13)
		Me.lblConfirmSec.TabIndex = 30
		Me.lblConfirmSec.Text = "sec"
		'
		'nudHereToSeeMinSearchChars
		'
		Me.nudHereToSeeMinSearchChars.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.nudHereToSeeMinSearchChars.Location = New System.Drawing.Point(295, 152)
		Me.nudHereToSeeMinSearchChars.Maximum = New Decimal(New Integer() {10, 0, 0, 0})
		Me.nudHereToSeeMinSearchChars.MaximumSize = New System.Drawing.Size(45, 0)
		Me.nudHereToSeeMinSearchChars.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
		Me.nudHereToSeeMinSearchChars.MinimumSize = New System.Drawing.Size(45, 0)
		Me.nudHereToSeeMinSearchChars.Name = "nudHereToSeeMinSearchChars"
		Me.nudHereToSeeMinSearchChars.Size = New System.Drawing.Size(45, 20)
		Me.nudHereToSeeMinSearchChars.TabIndex = 26
		Me.nudHereToSeeMinSearchChars.Value = New Decimal(New Integer() {3, 0, 0, 0})
		'
		'nudSignOutMinSearchChars
		'
		Me.nudSignOutMinSearchChars.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.nudSignOutMinSearchChars.Location = New System.Drawing.Point(295, 180)
		Me.nudSignOutMinSearchChars.Maximum = New Decimal(New Integer() {10, 0, 0, 0})
		Me.nudSignOutMinSearchChars.MaximumSize = New System.Drawing.Size(45, 0)
		Me.nudSignOutMinSearchChars.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
		Me.nudSignOutMinSearchChars.MinimumSize = New System.Drawing.Size(45, 0)
		Me.nudSignOutMinSearchChars.Name = "nudSignOutMinSearchChars"
		Me.nudSignOutMinSearchChars.Size = New System.Drawing.Size(45, 20)
		Me.nudSignOutMinSearchChars.TabIndex = 29
		Me.nudSignOutMinSearchChars.Value = New Decimal(New Integer() {3, 0, 0, 0})
		'
		'lblQuestionTimeoutSec
		'
		Me.lblQuestionTimeoutSec.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblQuestionTimeoutSec.Location = New System.Drawing.Point(152, 136)
		Me.lblQuestionTimeoutSec.Name = "lblQuestionTimeoutSec"
		Me.lblQuestionTimeoutSec.Size = New System.Drawing.Size(25, 18)
		Me.lblQuestionTimeoutSec.TabIndex = 9
		Me.lblQuestionTimeoutSec.Text = "sec"
		'
		'numGuestCancelTimeout
		'
		Me.numGuestCancelTimeout.DecimalPlaces = 1
		Me.numGuestCancelTimeout.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.numGuestCancelTimeout.Location = New System.Drawing.Point(100, 167)
		Me.numGuestCancelTimeout.Maximum = New Decimal(New Integer() {32767, 0, 0, 0})
		Me.numGuestCancelTimeout.Name = "numGuestCancelTimeout"
		Me.numGuestCancelTimeout.Size = New System.Drawing.Size(51, 20)
		Me.numGuestCancelTimeout.TabIndex = 32
		Me.numGuestCancelTimeout.Value = New Decimal(New Integer() {60, 0, 0, 0})
		'
		'numGuestQuestionTimeout
		'
		Me.numGuestQuestionTimeout.DecimalPlaces = 1
		Me.numGuestQuestionTimeout.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.numGuestQuestionTimeout.Location = New System.Drawing.Point(100, 135)
		Me.numGuestQuestionTimeout.Maximum = New Decimal(New Integer() {32767, 0, 0, 0})
		Me.numGuestQuestionTimeout.Name = "numGuestQuestionTimeout"
		Me.numGuestQuestionTimeout.Size = New System.Drawing.Size(51, 20)
		Me.numGuestQuestionTimeout.TabIndex = 31
		Me.numGuestQuestionTimeout.Value = New Decimal(New Integer() {60, 0, 0, 0})
		'
		'numGuestConfirmTimeout
		'
		Me.numGuestConfirmTimeout.DecimalPlaces = 1
		Me.numGuestConfirmTimeout.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.numGuestConfirmTimeout.Increment = New Decimal(New Integer() {1, 0, 0, 65536})
		Me.numGuestConfirmTimeout.Location = New System.Drawing.Point(100, 151)
		Me.numGuestConfirmTimeout.Maximum = New Decimal(New Integer() {32767, 0, 0, 0})
		Me.numGuestConfirmTimeout.Name = "numGuestConfirmTimeout"
		Me.numGuestConfirmTimeout.Size = New System.Drawing.Size(51, 20)
		Me.numGuestConfirmTimeout.TabIndex = 30
		Me.numGuestConfirmTimeout.Value = New Decimal(New Integer() {30, 0, 0, 0})
		'
		'cboGuestStatusOut
		'
		Me.cboGuestStatusOut.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.cboGuestStatusOut.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cboGuestStatusOut.FormattingEnabled = True
		Me.cboGuestStatusOut.Location = New System.Drawing.Point(100, 121)
		Me.cboGuestStatusOut.Name = "cboGuestStatusOut"
		Me.cboGuestStatusOut.Size = New System.Drawing.Size(75, 21)
		Me.cboGuestStatusOut.TabIndex = 6
		'
		'lblGuestStatusOut
		'
		Me.lblGuestStatusOut.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblGuestStatusOut.Location = New System.Drawing.Point(0, 121)
		Me.lblGuestStatusOut.MaximumSize = New System.Drawing.Size(100, 15)
		Me.lblGuestStatusOut.MinimumSize = New System.Drawing.Size(100, 15)
		Me.lblGuestStatusOut.Name = "lblGuestStatusOut"
		Me.lblGuestStatusOut.Size = New System.Drawing.Size(100, 15)
		Me.lblGuestStatusOut.TabIndex = 5
		Me.lblGuestStatusOut.Text = "Sign Out Status"
		Me.lblGuestStatusOut.TextAlign = System.Drawing.ContentAlignment.TopRight
		'
		'radioGuestShowSignInOutButtons
		'
		Me.radioGuestShowSignInOutButtons.AutoSize = True
		Me.radioGuestShowSignInOutButtons.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.radioGuestShowSignInOutButtons.Location = New System.Drawing.Point(40, 89)
		Me.radioGuestShowSignInOutButtons.Name = "radioGuestShowSignInOutButtons"
		Me.radioGuestShowSignInOutButtons.Size = New System.Drawing.Size(172, 17)
		Me.radioGuestShowSignInOutButtons.TabIndex = 29
		Me.radioGuestShowSignInOutButtons.TabStop = True
		Me.radioGuestShowSignInOutButtons.Text = "Show Sign In/Out buttons"
		Me.radioGuestShowSignInOutButtons.UseVisualStyleBackColor = False
		'
		'radioGuestShowStatusButtons
		'
		Me.radioGuestShowStatusButtons.AutoSize = True
		Me.radioGuestShowStatusButtons.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.radioGuestShowStatusButtons.Location = New System.Drawing.Point(40, 73)
		Me.radioGuestShowStatusButtons.Name = "radioGuestShowStatusButtons"
		Me.radioGuestShowStatusButtons.Size = New System.Drawing.Size(142, 17)
		Me.radioGuestShowStatusButtons.TabIndex = 28
		Me.radioGuestShowStatusButtons.TabStop = True
		Me.radioGuestShowStatusButtons.Text = "Show Status buttons"
		Me.radioGuestShowStatusButtons.UseVisualStyleBackColor = False
		'
		'lblHereToSeeSearchLimit
		'
		Me.lblHereToSeeSearchLimit.AutoSize = True
		Me.lblHereToSeeSearchLimit.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblHereToSeeSearchLimit.Location = New System.Drawing.Point(222, 153)
		Me.lblHereToSeeSearchLimit.MaximumSize = New System.Drawing.Size(71, 12)
		Me.lblHereToSeeSearchLimit.MinimumSize = New System.Drawing.Size(71, 12)
		Me.lblHereToSeeSearchLimit.Name = "lblHereToSeeSearchLimit"
		Me.lblHereToSeeSearchLimit.Size = New System.Drawing.Size(71, 12)
		Me.lblHereToSeeSearchLimit.TabIndex = 25
		Me.lblHereToSeeSearchLimit.Text = "Search limit"
		Me.lblHereToSeeSearchLimit.TextAlign = System.Drawing.ContentAlignment.TopRight
		'
		'lblSignOutSearchLimit
		'
		Me.lblSignOutSearchLimit.AutoSize = True
		Me.lblSignOutSearchLimit.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblSignOutSearchLimit.Location = New System.Drawing.Point(222, 181)
		Me.lblSignOutSearchLimit.MaximumSize = New System.Drawing.Size(71, 12)
		Me.lblSignOutSearchLimit.MinimumSize = New System.Drawing.Size(71, 12)
		Me.lblSignOutSearchLimit.Name = "lblSignOutSearchLimit"
		Me.lblSignOutSearchLimit.Size = New System.Drawing.Size(71, 12)
		Me.lblSignOutSearchLimit.TabIndex = 28
		Me.lblSignOutSearchLimit.Text = "Search limit"
		Me.lblSignOutSearchLimit.TextAlign = System.Drawing.ContentAlignment.TopRight
		'
		'chkShowHereListOnSearch
		'
		Me.chkShowHereListOnSearch.AutoSize = True
		Me.chkShowHereListOnSearch.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
		Me.chkShowHereListOnSearch.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
		Me.chkShowHereListOnSearch.Checked = False
		Me.chkShowHereListOnSearch.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.chkShowHereListOnSearch.Location = New System.Drawing.Point(225, 137)
		Me.chkShowHereListOnSearch.Margin = New System.Windows.Forms.Padding(0)
		Me.chkShowHereListOnSearch.MaximumSize = New System.Drawing.Size(220, 24)
		Me.chkShowHereListOnSearch.MinimumSize = New System.Drawing.Size(96, 12)
		Me.chkShowHereListOnSearch.Name = "chkShowHereListOnSearch"
		Me.chkShowHereListOnSearch.Size = New System.Drawing.Size(220, 15)
		Me.chkShowHereListOnSearch.TabIndex = 24
		Me.chkShowHereListOnSearch.Text = "Only show users for Here to See after search"
		'
		'chkShowSignOutListOnSearch
		'
		Me.chkShowSignOutListOnSearch.AutoSize = True
		Me.chkShowSignOutListOnSearch.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
		Me.chkShowSignOutListOnSearch.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
		Me.chkShowSignOutListOnSearch.Checked = False
		Me.chkShowSignOutListOnSearch.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.chkShowSignOutListOnSearch.Location = New System.Drawing.Point(225, 165)
		Me.chkShowSignOutListOnSearch.Margin = New System.Windows.Forms.Padding(0)
		Me.chkShowSignOutListOnSearch.MaximumSize = New System.Drawing.Size(220, 24)
		Me.chkShowSignOutListOnSearch.MinimumSize = New System.Drawing.Size(96, 12)
		Me.chkShowSignOutListOnSearch.Name = "chkShowSignOutListOnSearch"
		Me.chkShowSignOutListOnSearch.Size = New System.Drawing.Size(220, 15)
		Me.chkShowSignOutListOnSearch.TabIndex = 27
		Me.chkShowSignOutListOnSearch.Text = "Only show users for Sign Out after search"
		'
		'chkFilterSignOutByLocation
		'
		Me.chkFilterSignOutByLocation.AutoSize = True
		Me.chkFilterSignOutByLocation.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
		Me.chkFilterSignOutByLocation.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
		Me.chkFilterSignOutByLocation.Checked = False
		Me.chkFilterSignOutByLocation.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.chkFilterSignOutByLocation.Location = New System.Drawing.Point(225, 121)
		Me.chkFilterSignOutByLocation.Margin = New System.Windows.Forms.Padding(0)
		Me.chkFilterSignOutByLocation.MaximumSize = New System.Drawing.Size(200, 24)
		Me.chkFilterSignOutByLocation.MinimumSize = New System.Drawing.Size(96, 12)
		Me.chkFilterSignOutByLocation.Name = "chkFilterSignOutByLocation"
		Me.chkFilterSignOutByLocation.Size = New System.Drawing.Size(198, 15)
		Me.chkFilterSignOutByLocation.TabIndex = 23
		Me.chkFilterSignOutByLocation.Text = "Filter Sign Out by Location"
		'
		'lblGuestLocations
		'
		Me.lblGuestLocations.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblGuestLocations.Location = New System.Drawing.Point(222, 105)
		Me.lblGuestLocations.Name = "lblGuestLocations"
		Me.lblGuestLocations.Size = New System.Drawing.Size(40, 10)
		Me.lblGuestLocations.TabIndex = 21
		Me.lblGuestLocations.Text = "Location"
		Me.lblGuestLocations.TextAlign = System.Drawing.ContentAlignment.TopRight
		'
		'lblGuestGroups
		'
		Me.lblGuestGroups.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblGuestGroups.Location = New System.Drawing.Point(222, 93)
		Me.lblGuestGroups.Name = "lblGuestGroups"
		Me.lblGuestGroups.Size = New System.Drawing.Size(40, 10)
		Me.lblGuestGroups.TabIndex = 19
		Me.lblGuestGroups.Text = "Group"
		Me.lblGuestGroups.TextAlign = System.Drawing.ContentAlignment.TopRight
		'
		'lblGuestStatuses
		'
		Me.lblGuestStatuses.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblGuestStatuses.Location = New System.Drawing.Point(222, 69)
		Me.lblGuestStatuses.Name = "lblGuestStatuses"
		Me.lblGuestStatuses.Size = New System.Drawing.Size(40, 10)
		Me.lblGuestStatuses.TabIndex = 15
		Me.lblGuestStatuses.Text = "Status"
		Me.lblGuestStatuses.TextAlign = System.Drawing.ContentAlignment.TopRight
		'
		'lblUserTypes
		'
		Me.lblUserTypes.Enabled = False
		Me.lblUserTypes.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblUserTypes.Location = New System.Drawing.Point(222, 57)
		Me.lblUserTypes.Name = "lblUserTypes"
		Me.lblUserTypes.Size = New System.Drawing.Size(40, 10)
		Me.lblUserTypes.TabIndex = 13
		Me.lblUserTypes.Text = "Type"
		Me.lblUserTypes.TextAlign = System.Drawing.ContentAlignment.TopRight
		'
		'chkGuestKeyStroketoOpenMainScreen
		'
		Me.chkGuestKeyStroketoOpenMainScreen.AutoSize = True
		Me.chkGuestKeyStroketoOpenMainScreen.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
		Me.chkGuestKeyStroketoOpenMainScreen.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
		Me.chkGuestKeyStroketoOpenMainScreen.Checked = False
		Me.chkGuestKeyStroketoOpenMainScreen.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.chkGuestKeyStroketoOpenMainScreen.Location = New System.Drawing.Point(10, 41)
		Me.chkGuestKeyStroketoOpenMainScreen.Margin = New System.Windows.Forms.Padding(0)
		Me.chkGuestKeyStroketoOpenMainScreen.MaximumSize = New System.Drawing.Size(200, 24)
		Me.chkGuestKeyStroketoOpenMainScreen.MinimumSize = New System.Drawing.Size(96, 12)
		Me.chkGuestKeyStroketoOpenMainScreen.Name = "chkGuestKeyStroketoOpenMainScreen"
		Me.chkGuestKeyStroketoOpenMainScreen.Size = New System.Drawing.Size(200, 15)
		Me.chkGuestKeyStroketoOpenMainScreen.TabIndex = 1
		Me.chkGuestKeyStroketoOpenMainScreen.Text = "Enable Ctrl + F4 to open Default Screen"
		'
		'chkGuestSignInHiddenBackClickable
		'
		Me.chkGuestSignInHiddenBackClickable.AutoSize = True
		Me.chkGuestSignInHiddenBackClickable.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
		Me.chkGuestSignInHiddenBackClickable.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
		Me.chkGuestSignInHiddenBackClickable.Checked = False
		Me.chkGuestSignInHiddenBackClickable.Enabled = False
		Me.chkGuestSignInHiddenBackClickable.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.chkGuestSignInHiddenBackClickable.Location = New System.Drawing.Point(243, 25)
		Me.chkGuestSignInHiddenBackClickable.Margin = New System.Windows.Forms.Padding(0)
		Me.chkGuestSignInHiddenBackClickable.MaximumSize = New System.Drawing.Size(200, 24)
		Me.chkGuestSignInHiddenBackClickable.MinimumSize = New System.Drawing.Size(96, 12)
		Me.chkGuestSignInHiddenBackClickable.Name = "chkGuestSignInHiddenBackClickable"
		Me.chkGuestSignInHiddenBackClickable.Size = New System.Drawing.Size(200, 15)
		Me.chkGuestSignInHiddenBackClickable.TabIndex = 11
		Me.chkGuestSignInHiddenBackClickable.Text = "Make hidden button clickable"
		'
		'chkGuestSignInHideBackButton
		'
		Me.chkGuestSignInHideBackButton.AutoSize = True
		Me.chkGuestSignInHideBackButton.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
		Me.chkGuestSignInHideBackButton.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
		Me.chkGuestSignInHideBackButton.Checked = False
		Me.chkGuestSignInHideBackButton.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.chkGuestSignInHideBackButton.Location = New System.Drawing.Point(225, 9)
		Me.chkGuestSignInHideBackButton.Margin = New System.Windows.Forms.Padding(0)
		Me.chkGuestSignInHideBackButton.MaximumSize = New System.Drawing.Size(220, 24)
		Me.chkGuestSignInHideBackButton.MinimumSize = New System.Drawing.Size(96, 12)
		Me.chkGuestSignInHideBackButton.Name = "chkGuestSignInHideBackButton"
		Me.chkGuestSignInHideBackButton.Size = New System.Drawing.Size(208, 15)
		Me.chkGuestSignInHideBackButton.TabIndex = 10
		Me.chkGuestSignInHideBackButton.Text = "Hide Back button on Sign In"
		'
		'chkHideBackButtonOnCancel
		'
		Me.chkHideBackButtonOnCancel.AutoSize = True
		Me.chkHideBackButtonOnCancel.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
		Me.chkHideBackButtonOnCancel.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
		Me.chkHideBackButtonOnCancel.Checked = False
		Me.chkHideBackButtonOnCancel.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.chkHideBackButtonOnCancel.Location = New System.Drawing.Point(225, 41)
		Me.chkHideBackButtonOnCancel.Margin = New System.Windows.Forms.Padding(0)
		Me.chkHideBackButtonOnCancel.MaximumSize = New System.Drawing.Size(220, 24)
		Me.chkHideBackButtonOnCancel.MinimumSize = New System.Drawing.Size(96, 12)
		Me.chkHideBackButtonOnCancel.Name = "chkHideBackButtonOnCancel"
		Me.chkHideBackButtonOnCancel.Size = New System.Drawing.Size(220, 15)
		Me.chkHideBackButtonOnCancel.TabIndex = 12
		Me.chkHideBackButtonOnCancel.Text = "Hide Back button on Cancel Screen"
		'
		'chkGuestSignOutAutoConfirmEnabled
		'
		Me.chkGuestSignOutAutoConfirmEnabled.AutoSize = True
		Me.chkGuestSignOutAutoConfirmEnabled.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
		Me.chkGuestSignOutAutoConfirmEnabled.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
		Me.chkGuestSignOutAutoConfirmEnabled.Checked = False
		Me.chkGuestSignOutAutoConfirmEnabled.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.chkGuestSignOutAutoConfirmEnabled.Location = New System.Drawing.Point(10, 25)
		Me.chkGuestSignOutAutoConfirmEnabled.Margin = New System.Windows.Forms.Padding(0)
		Me.chkGuestSignOutAutoConfirmEnabled.MaximumSize = New System.Drawing.Size(200, 24)
		Me.chkGuestSignOutAutoConfirmEnabled.MinimumSize = New System.Drawing.Size(96, 12)
		Me.chkGuestSignOutAutoConfirmEnabled.Name = "chkGuestSignOutAutoConfirmEnabled"
		Me.chkGuestSignOutAutoConfirmEnabled.Size = New System.Drawing.Size(200, 15)
		Me.chkGuestSignOutAutoConfirmEnabled.TabIndex = 0
		Me.chkGuestSignOutAutoConfirmEnabled.Text = "Enable Auto Confirm Sign Out"
		'
		'chkGuestSignInAutoConfirmEnabled
		'
		Me.chkGuestSignInAutoConfirmEnabled.AutoSize = True
		Me.chkGuestSignInAutoConfirmEnabled.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
		Me.chkGuestSignInAutoConfirmEnabled.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
		Me.chkGuestSignInAutoConfirmEnabled.Checked = False
		Me.chkGuestSignInAutoConfirmEnabled.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.chkGuestSignInAutoConfirmEnabled.Location = New System.Drawing.Point(10, 9)
		Me.chkGuestSignInAutoConfirmEnabled.Margin = New System.Windows.Forms.Padding(0)
		Me.chkGuestSignInAutoConfirmEnabled.MaximumSize = New System.Drawing.Size(200, 24)
		Me.chkGuestSignInAutoConfirmEnabled.MinimumSize = New System.Drawing.Size(96, 12)
		Me.chkGuestSignInAutoConfirmEnabled.Name = "chkGuestSignInAutoConfirmEnabled"
		Me.chkGuestSignInAutoConfirmEnabled.Size = New System.Drawing.Size(200, 15)
		Me.chkGuestSignInAutoConfirmEnabled.TabIndex = 0
		Me.chkGuestSignInAutoConfirmEnabled.Text = "Enable Auto Confirm Sign In"
		'
		'cboGuestStatusIn
		'
		Me.cboGuestStatusIn.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.cboGuestStatusIn.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cboGuestStatusIn.FormattingEnabled = True
		Me.cboGuestStatusIn.Location = New System.Drawing.Point(100, 105)
		Me.cboGuestStatusIn.Name = "cboGuestStatusIn"
		Me.cboGuestStatusIn.Size = New System.Drawing.Size(75, 21)
		Me.cboGuestStatusIn.TabIndex = 4
		'
		'lblGuestStatusIn
		'
		Me.lblGuestStatusIn.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblGuestStatusIn.Location = New System.Drawing.Point(0, 105)
		Me.lblGuestStatusIn.MaximumSize = New System.Drawing.Size(100, 15)
		Me.lblGuestStatusIn.MinimumSize = New System.Drawing.Size(100, 15)
		Me.lblGuestStatusIn.Name = "lblGuestStatusIn"
		Me.lblGuestStatusIn.Size = New System.Drawing.Size(100, 15)
		Me.lblGuestStatusIn.TabIndex = 3
		Me.lblGuestStatusIn.Text = "Sign In Status"
		Me.lblGuestStatusIn.TextAlign = System.Drawing.ContentAlignment.TopRight
		'
		'chkGuestUseUserLogin
		'
		Me.chkGuestUseUserLogin.AutoSize = True
		Me.chkGuestUseUserLogin.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
		Me.chkGuestUseUserLogin.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
		Me.chkGuestUseUserLogin.Checked = False
		Me.chkGuestUseUserLogin.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.chkGuestUseUserLogin.Location = New System.Drawing.Point(10, 57)
		Me.chkGuestUseUserLogin.Margin = New System.Windows.Forms.Padding(0)
		Me.chkGuestUseUserLogin.MaximumSize = New System.Drawing.Size(200, 24)
		Me.chkGuestUseUserLogin.MinimumSize = New System.Drawing.Size(96, 12)
		Me.chkGuestUseUserLogin.Name = "chkGuestUseUserLogin"
		Me.chkGuestUseUserLogin.Size = New System.Drawing.Size(200, 15)
		Me.chkGuestUseUserLogin.TabIndex = 2
		Me.chkGuestUseUserLogin.Text = "Visitors Can Authenticate to Update:"
		'
		'lblQuestionTimeout
		'
		Me.lblQuestionTimeout.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblQuestionTimeout.Location = New System.Drawing.Point(0, 137)
		Me.lblQuestionTimeout.MaximumSize = New System.Drawing.Size(100, 15)
		Me.lblQuestionTimeout.MinimumSize = New System.Drawing.Size(100, 15)
		Me.lblQuestionTimeout.Name = "lblQuestionTimeout"
		Me.lblQuestionTimeout.Size = New System.Drawing.Size(100, 15)
		Me.lblQuestionTimeout.TabIndex = 7
		Me.lblQuestionTimeout.Text = "Question timeout"
		Me.lblQuestionTimeout.TextAlign = System.Drawing.ContentAlignment.TopRight
		'
		'lblConfirmTimeout
		'
		Me.lblConfirmTimeout.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblConfirmTimeout.Location = New System.Drawing.Point(0, 153)
		Me.lblConfirmTimeout.MaximumSize = New System.Drawing.Size(100, 15)
		Me.lblConfirmTimeout.MinimumSize = New System.Drawing.Size(100, 15)
		Me.lblConfirmTimeout.Name = "lblConfirmTimeout"
		Me.lblConfirmTimeout.Size = New System.Drawing.Size(100, 15)
		Me.lblConfirmTimeout.TabIndex = 24
		Me.lblConfirmTimeout.Text = "Confirm timeout"
		Me.lblConfirmTimeout.TextAlign = System.Drawing.ContentAlignment.TopRight
		'
		'lblCancelTimeout
		'
		Me.lblCancelTimeout.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblCancelTimeout.Location = New System.Drawing.Point(0, 169)
		Me.lblCancelTimeout.MaximumSize = New System.Drawing.Size(100, 15)
		Me.lblCancelTimeout.MinimumSize = New System.Drawing.Size(100, 15)
		Me.lblCancelTimeout.Name = "lblCancelTimeout"
		Me.lblCancelTimeout.Size = New System.Drawing.Size(100, 15)
		Me.lblCancelTimeout.TabIndex = 26
		Me.lblCancelTimeout.Text = "Cancel timeout"
		Me.lblCancelTimeout.TextAlign = System.Drawing.ContentAlignment.TopRight
		'
		'lblCancelTimeoutSec
		'
		Me.lblCancelTimeoutSec.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblCancelTimeoutSec.Location = New System.Drawing.Point(152, 168)
		Me.lblCancelTimeoutSec.Name = "lblCancelTimeoutSec"
		Me.lblCancelTimeoutSec.Size = New System.Drawing.Size(25, 18)
		Me.lblCancelTimeoutSec.TabIndex = 26
		Me.lblCancelTimeoutSec.Text = "sec"
		'
		'cmbGuestStatuses
		'
		Me.cmbGuestStatuses.BorderItemColor = System.Drawing.SystemColors.Window
		Me.cmbGuestStatuses.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
		Me.cmbGuestStatuses.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.cmbGuestStatuses.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cmbGuestStatuses.FormattingEnabled = True
		Me.cmbGuestStatuses.Items.AddRange(New Object() {"In"})
		Me.cmbGuestStatuses.Location = New System.Drawing.Point(271, 69)
		Me.cmbGuestStatuses.Name = "cmbGuestStatuses"
		Me.cmbGuestStatuses.SelectedItemName = Nothing
		Me.cmbGuestStatuses.SelectedItemTag = Nothing
		Me.cmbGuestStatuses.Size = New System.Drawing.Size(95, 21)
		Me.cmbGuestStatuses.TabIndex = 16
		'
		'cmbUserTypes
		'
		Me.cmbUserTypes.BorderItemColor = System.Drawing.SystemColors.Window
		Me.cmbUserTypes.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
		Me.cmbUserTypes.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.cmbUserTypes.Enabled = False
		Me.cmbUserTypes.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cmbUserTypes.FormattingEnabled = True
		Me.cmbUserTypes.Location = New System.Drawing.Point(271, 57)
		Me.cmbUserTypes.Name = "cmbUserTypes"
		Me.cmbUserTypes.SelectedItemName = Nothing
		Me.cmbUserTypes.SelectedItemTag = Nothing
		Me.cmbUserTypes.Size = New System.Drawing.Size(95, 21)
		Me.cmbUserTypes.TabIndex = 14
		'
		'tabAlerts
		'
		Me.tabAlerts.BackColor = System.Drawing.Color.White
		Me.tabAlerts.Controls.Add(Me.lblVisitorAlertTabError)
		Me.tabAlerts.Controls.Add(Me.chkGuestAlertOverrideEnabled)
		Me.tabAlerts.Controls.Add(Me.chkGuestAlertSendTextCustom)
		Me.tabAlerts.Controls.Add(Me.chkGuestAlertSendEmailCustom)
		Me.tabAlerts.Controls.Add(Me.chkGuestAlertSendNoteCustom)
		Me.tabAlerts.Controls.Add(Me.chkGuestAlertSendTextDefault)
		Me.tabAlerts.Controls.Add(Me.chkGuestAlertSendEmailDefault)
		Me.tabAlerts.Controls.Add(Me.chkGuestAlertSendNoteDefault)
		Me.tabAlerts.Controls.Add(Me.rbtnGuestDefaultAlertOverrideOptions)
		Me.tabAlerts.Controls.Add(Me.rbtnGuestCustomAlertOverrideOptions)
		Me.tabAlerts.Controls.Add(Me.btnGuestSignInAlertCustomList)
		Me.tabAlerts.Location = New System.Drawing.Point(4, 21)
		Me.tabAlerts.Name = "tabAlerts"
		Me.tabAlerts.Size = New System.Drawing.Size(425, 177)
		Me.tabAlerts.TabIndex = 14
		Me.tabAlerts.Text = "Alerts"
		'
		'lblVisitorAlertTabError
		'
		Me.lblVisitorAlertTabError.Anchor = System.Windows.Forms.AnchorStyles.None
		Me.lblVisitorAlertTabError.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblVisitorAlertTabError.ForeColor = System.Drawing.Color.Red
		Me.lblVisitorAlertTabError.Location = New System.Drawing.Point(8, 146)
		Me.lblVisitorAlertTabError.Name = "lblVisitorAlertTabError"
		Me.lblVisitorAlertTabError.Size = New System.Drawing.Size(408, 20)
		Me.lblVisitorAlertTabError.TabIndex = 0
		Me.lblVisitorAlertTabError.Text = "Error message"
		Me.lblVisitorAlertTabError.TextAlign = System.Drawing.ContentAlignment.BottomCenter
		'
		'chkGuestAlertOverrideEnabled
		'
		Me.chkGuestAlertOverrideEnabled.Anchor = System.Windows.Forms.AnchorStyles.None
		Me.chkGuestAlertOverrideEnabled.AutoSize = True
		Me.chkGuestAlertOverrideEnabled.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
		Me.chkGuestAlertOverrideEnabled.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
		Me.chkGuestAlertOverrideEnabled.Checked = False
		Me.chkGuestAlertOverrideEnabled.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.chkGuestAlertOverrideEnabled.Location = New System.Drawing.Point(68, 34)
		Me.chkGuestAlertOverrideEnabled.Margin = New System.Windows.Forms.Padding(0)
		Me.chkGuestAlertOverrideEnabled.MaximumSize = New System.Drawing.Size(200, 24)
		Me.chkGuestAlertOverrideEnabled.MinimumSize = New System.Drawing.Size(96, 12)
		Me.chkGuestAlertOverrideEnabled.Name = "chkGuestAlertOverrideEnabled"
		Me.chkGuestAlertOverrideEnabled.Size = New System.Drawing.Size(168, 15)
		Me.chkGuestAlertOverrideEnabled.TabIndex = 1
		Me.chkGuestAlertOverrideEnabled.Text = "Enable Alert Override"
		'
		'chkGuestAlertSendTextCustom
		'
		Me.chkGuestAlertSendTextCustom.Anchor = System.Windows.Forms.AnchorStyles.None
		Me.chkGuestAlertSendTextCustom.AutoSize = True
		Me.chkGuestAlertSendTextCustom.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
		Me.chkGuestAlertSendTextCustom.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
		Me.chkGuestAlertSendTextCustom.Checked = False
		Me.chkGuestAlertSendTextCustom.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.chkGuestAlertSendTextCustom.Location = New System.Drawing.Point(216, 98)
		Me.chkGuestAlertSendTextCustom.Margin = New System.Windows.Forms.Padding(0)
		Me.chkGuestAlertSendTextCustom.MaximumSize = New System.Drawing.Size(200, 24)
		Me.chkGuestAlertSendTextCustom.MinimumSize = New System.Drawing.Size(96, 12)
		Me.chkGuestAlertSendTextCustom.Name = "chkGuestAlertSendTextCustom"
		Me.chkGuestAlertSendTextCustom.Size = New System.Drawing.Size(96, 15)
		Me.chkGuestAlertSendTextCustom.TabIndex = 9
		Me.chkGuestAlertSendTextCustom.Text = "Text"
		'
		'chkGuestAlertSendEmailCustom
		'
		Me.chkGuestAlertSendEmailCustom.Anchor = System.Windows.Forms.AnchorStyles.None
		Me.chkGuestAlertSendEmailCustom.AutoSize = True
		Me.chkGuestAlertSendEmailCustom.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
		Me.chkGuestAlertSendEmailCustom.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
		Me.chkGuestAlertSendEmailCustom.Checked = False
		Me.chkGuestAlertSendEmailCustom.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.chkGuestAlertSendEmailCustom.Location = New System.Drawing.Point(142, 98)
		Me.chkGuestAlertSendEmailCustom.Margin = New System.Windows.Forms.Padding(0)
		Me.chkGuestAlertSendEmailCustom.MaximumSize = New System.Drawing.Size(200, 24)
		Me.chkGuestAlertSendEmailCustom.MinimumSize = New System.Drawing.Size(96, 12)
		Me.chkGuestAlertSendEmailCustom.Name = "chkGuestAlertSendEmailCustom"
		Me.chkGuestAlertSendEmailCustom.Size = New System.Drawing.Size(96, 15)
		Me.chkGuestAlertSendEmailCustom.TabIndex = 8
		Me.chkGuestAlertSendEmailCustom.Text = "Email"
		'
		'chkGuestAlertSendNoteCustom
		'
		Me.chkGuestAlertSendNoteCustom.Anchor = System.Windows.Forms.AnchorStyles.None
		Me.chkGuestAlertSendNoteCustom.AutoSize = True
		Me.chkGuestAlertSendNoteCustom.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
		Me.chkGuestAlertSendNoteCustom.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
		Me.chkGuestAlertSendNoteCustom.Checked = False
		Me.chkGuestAlertSendNoteCustom.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.chkGuestAlertSendNoteCustom.Location = New System.Drawing.Point(68, 98)
		Me.chkGuestAlertSendNoteCustom.Margin = New System.Windows.Forms.Padding(0)
		Me.chkGuestAlertSendNoteCustom.MaximumSize = New System.Drawing.Size(200, 24)
		Me.chkGuestAlertSendNoteCustom.MinimumSize = New System.Drawing.Size(96, 12)
		Me.chkGuestAlertSendNoteCustom.Name = "chkGuestAlertSendNoteCustom"
		Me.chkGuestAlertSendNoteCustom.Size = New System.Drawing.Size(96, 15)
		Me.chkGuestAlertSendNoteCustom.TabIndex = 7
		Me.chkGuestAlertSendNoteCustom.Text = "Note"
		'
		'chkGuestAlertSendTextDefault
		'
		Me.chkGuestAlertSendTextDefault.Anchor = System.Windows.Forms.AnchorStyles.None
		Me.chkGuestAlertSendTextDefault.AutoSize = True
		Me.chkGuestAlertSendTextDefault.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
		Me.chkGuestAlertSendTextDefault.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
		Me.chkGuestAlertSendTextDefault.Checked = False
	End Sub

End Class
