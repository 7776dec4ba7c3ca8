Partial Class frmAdmin
    Inherits frmBase

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponentPart4()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmAdmin))
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim CopyDataGridViewCellClass1 As HelperLibrary.AdvDataGridView.CopyDataGridViewCellClass = New HelperLibrary.AdvDataGridView.CopyDataGridViewCellClass()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle7 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.chkGuestAlertSendTextDefault.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkGuestAlertSendTextDefault.Location = New System.Drawing.Point(216, 66)
        Me.chkGuestAlertSendTextDefault.Margin = New System.Windows.Forms.Padding(0)
        Me.chkGuestAlertSendTextDefault.MaximumSize = New System.Drawing.Size(200, 24)
        Me.chkGuestAlertSendTextDefault.MinimumSize = New System.Drawing.Size(96, 12)
        Me.chkGuestAlertSendTextDefault.Name = "chkGuestAlertSendTextDefault"
        Me.chkGuestAlertSendTextDefault.Size = New System.Drawing.Size(96, 15)
        Me.chkGuestAlertSendTextDefault.TabIndex = 5
        Me.chkGuestAlertSendTextDefault.Text = "Text"
        '
        'chkGuestAlertSendEmailDefault
        '
        Me.chkGuestAlertSendEmailDefault.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.chkGuestAlertSendEmailDefault.AutoSize = True
        Me.chkGuestAlertSendEmailDefault.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.chkGuestAlertSendEmailDefault.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.chkGuestAlertSendEmailDefault.Checked = False
        Me.chkGuestAlertSendEmailDefault.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkGuestAlertSendEmailDefault.Location = New System.Drawing.Point(142, 66)
        Me.chkGuestAlertSendEmailDefault.Margin = New System.Windows.Forms.Padding(0)
        Me.chkGuestAlertSendEmailDefault.MaximumSize = New System.Drawing.Size(200, 24)
        Me.chkGuestAlertSendEmailDefault.MinimumSize = New System.Drawing.Size(96, 12)
        Me.chkGuestAlertSendEmailDefault.Name = "chkGuestAlertSendEmailDefault"
        Me.chkGuestAlertSendEmailDefault.Size = New System.Drawing.Size(96, 15)
        Me.chkGuestAlertSendEmailDefault.TabIndex = 4
        Me.chkGuestAlertSendEmailDefault.Text = "Email"
        '
        'chkGuestAlertSendNoteDefault
        '
        Me.chkGuestAlertSendNoteDefault.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.chkGuestAlertSendNoteDefault.AutoSize = True
        Me.chkGuestAlertSendNoteDefault.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.chkGuestAlertSendNoteDefault.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.chkGuestAlertSendNoteDefault.Checked = False
        Me.chkGuestAlertSendNoteDefault.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkGuestAlertSendNoteDefault.Location = New System.Drawing.Point(68, 66)
        Me.chkGuestAlertSendNoteDefault.Margin = New System.Windows.Forms.Padding(0)
        Me.chkGuestAlertSendNoteDefault.MaximumSize = New System.Drawing.Size(200, 24)
        Me.chkGuestAlertSendNoteDefault.MinimumSize = New System.Drawing.Size(96, 12)
        Me.chkGuestAlertSendNoteDefault.Name = "chkGuestAlertSendNoteDefault"
        Me.chkGuestAlertSendNoteDefault.Size = New System.Drawing.Size(96, 15)
        Me.chkGuestAlertSendNoteDefault.TabIndex = 3
        Me.chkGuestAlertSendNoteDefault.Text = "Note"
        '
        'rbtnGuestDefaultAlertOverrideOptions
        '
        Me.rbtnGuestDefaultAlertOverrideOptions.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.rbtnGuestDefaultAlertOverrideOptions.Checked = True
        Me.rbtnGuestDefaultAlertOverrideOptions.Enabled = False
        Me.rbtnGuestDefaultAlertOverrideOptions.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rbtnGuestDefaultAlertOverrideOptions.Location = New System.Drawing.Point(68, 50)
        Me.rbtnGuestDefaultAlertOverrideOptions.MaximumSize = New System.Drawing.Size(300, 17)
        Me.rbtnGuestDefaultAlertOverrideOptions.MinimumSize = New System.Drawing.Size(269, 17)
        Me.rbtnGuestDefaultAlertOverrideOptions.Name = "rbtnGuestDefaultAlertOverrideOptions"
        Me.rbtnGuestDefaultAlertOverrideOptions.Size = New System.Drawing.Size(269, 17)
        Me.rbtnGuestDefaultAlertOverrideOptions.TabIndex = 2
        Me.rbtnGuestDefaultAlertOverrideOptions.TabStop = True
        Me.rbtnGuestDefaultAlertOverrideOptions.Text = "Always alert the person (or group) the visitor is here to see when someone signs " &
    "in"
        Me.rbtnGuestDefaultAlertOverrideOptions.UseVisualStyleBackColor = False
        '
        'rbtnGuestCustomAlertOverrideOptions
        '
        Me.rbtnGuestCustomAlertOverrideOptions.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.rbtnGuestCustomAlertOverrideOptions.Enabled = False
        Me.rbtnGuestCustomAlertOverrideOptions.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rbtnGuestCustomAlertOverrideOptions.Location = New System.Drawing.Point(68, 82)
        Me.rbtnGuestCustomAlertOverrideOptions.MaximumSize = New System.Drawing.Size(300, 17)
        Me.rbtnGuestCustomAlertOverrideOptions.MinimumSize = New System.Drawing.Size(166, 17)
        Me.rbtnGuestCustomAlertOverrideOptions.Name = "rbtnGuestCustomAlertOverrideOptions"
        Me.rbtnGuestCustomAlertOverrideOptions.Size = New System.Drawing.Size(166, 17)
        Me.rbtnGuestCustomAlertOverrideOptions.TabIndex = 6
        Me.rbtnGuestCustomAlertOverrideOptions.Text = "Always alert these people when someone signs in"
        Me.rbtnGuestCustomAlertOverrideOptions.UseVisualStyleBackColor = False
        '
        'btnGuestSignInAlertCustomList
        '
        Me.btnGuestSignInAlertCustomList.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.btnGuestSignInAlertCustomList.BackColor = System.Drawing.Color.FromArgb(CType(CType(8, Byte), Integer), CType(CType(65, Byte), Integer), CType(CType(120, Byte), Integer))
        Me.btnGuestSignInAlertCustomList.Enabled = False
        Me.btnGuestSignInAlertCustomList.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.btnGuestSignInAlertCustomList.FlatAppearance.BorderSize = 0
        Me.btnGuestSignInAlertCustomList.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnGuestSignInAlertCustomList.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnGuestSignInAlertCustomList.ForeColor = System.Drawing.Color.White
        Me.btnGuestSignInAlertCustomList.Location = New System.Drawing.Point(166, 116)
        Me.btnGuestSignInAlertCustomList.Name = "btnGuestSignInAlertCustomList"
        Me.btnGuestSignInAlertCustomList.Size = New System.Drawing.Size(95, 20)
        Me.btnGuestSignInAlertCustomList.TabIndex = 10
        Me.btnGuestSignInAlertCustomList.Text = "Show List"
        Me.btnGuestSignInAlertCustomList.UseVisualStyleBackColor = False
        '
        'tabGuestQuestions
        '
        Me.tabGuestQuestions.BackColor = System.Drawing.Color.White
        Me.tabGuestQuestions.Controls.Add(Me.btnUpQuestion)
        Me.tabGuestQuestions.Controls.Add(Me.lblVisitorQuestionsQuestions)
        Me.tabGuestQuestions.Controls.Add(Me.txtProfileName)
        Me.tabGuestQuestions.Controls.Add(Me.cmbQuestionProfiles)
        Me.tabGuestQuestions.Controls.Add(Me.lblVisitorMgmtProfile)
        Me.tabGuestQuestions.Controls.Add(Me.btnProfileEdit)
        Me.tabGuestQuestions.Controls.Add(Me.btnProfileClone)
        Me.tabGuestQuestions.Controls.Add(Me.btnProfileDelete)
        Me.tabGuestQuestions.Controls.Add(Me.btnProfileNew)
        Me.tabGuestQuestions.Controls.Add(Me.btnDownQuestion)
        Me.tabGuestQuestions.Controls.Add(Me.btnDeleteQuestion)
        Me.tabGuestQuestions.Controls.Add(Me.btnNewQuestion)
        Me.tabGuestQuestions.Controls.Add(Me.btnEditQuestion)
        Me.tabGuestQuestions.Controls.Add(Me.lstGuestQuestions)
        Me.tabGuestQuestions.Location = New System.Drawing.Point(4, 21)
        Me.tabGuestQuestions.Name = "tabGuestQuestions"
        Me.tabGuestQuestions.Padding = New System.Windows.Forms.Padding(3)
        Me.tabGuestQuestions.Size = New System.Drawing.Size(425, 177)
        Me.tabGuestQuestions.TabIndex = 12
        Me.tabGuestQuestions.Text = "Questions"
        '
        'btnUpQuestion
        '
        Me.btnUpQuestion.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.btnUpQuestion.BackColor = System.Drawing.Color.FromArgb(CType(CType(8, Byte), Integer), CType(CType(65, Byte), Integer), CType(CType(120, Byte), Integer))
        Me.btnUpQuestion.Enabled = False
        Me.btnUpQuestion.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.btnUpQuestion.FlatAppearance.BorderSize = 0
        Me.btnUpQuestion.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnUpQuestion.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnUpQuestion.ForeColor = System.Drawing.Color.White
        Me.btnUpQuestion.Location = New System.Drawing.Point(47, 161)
        Me.btnUpQuestion.Name = "btnUpQuestion"
        Me.btnUpQuestion.Size = New System.Drawing.Size(52, 20)
        Me.btnUpQuestion.TabIndex = 10
        Me.btnUpQuestion.Text = "Up"
        Me.btnUpQuestion.UseVisualStyleBackColor = False
        '
        'lblVisitorQuestionsQuestions
        '
        Me.lblVisitorQuestionsQuestions.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.lblVisitorQuestionsQuestions.BackColor = System.Drawing.Color.Transparent
        Me.lblVisitorQuestionsQuestions.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblVisitorQuestionsQuestions.Location = New System.Drawing.Point(13, 161)
        Me.lblVisitorQuestionsQuestions.Name = "lblVisitorQuestionsQuestions"
        Me.lblVisitorQuestionsQuestions.Size = New System.Drawing.Size(46, 20)
        Me.lblVisitorQuestionsQuestions.TabIndex = 12
        Me.lblVisitorQuestionsQuestions.Text = "Questions"
        Me.lblVisitorQuestionsQuestions.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtProfileName
        '
        Me.txtProfileName.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.txtProfileName.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtProfileName.Location = New System.Drawing.Point(57, 7)
        Me.txtProfileName.Name = "txtProfileName"
        Me.txtProfileName.Size = New System.Drawing.Size(92, 18)
        Me.txtProfileName.TabIndex = 1
        Me.txtProfileName.Visible = False
        '
        'cmbQuestionProfiles
        '
        Me.cmbQuestionProfiles.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.cmbQuestionProfiles.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbQuestionProfiles.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbQuestionProfiles.FormattingEnabled = True
        Me.cmbQuestionProfiles.Location = New System.Drawing.Point(58, 7)
        Me.cmbQuestionProfiles.Name = "cmbQuestionProfiles"
        Me.cmbQuestionProfiles.Size = New System.Drawing.Size(92, 20)
        Me.cmbQuestionProfiles.TabIndex = 2
        '
        'lblVisitorMgmtProfile
        '
        Me.lblVisitorMgmtProfile.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.lblVisitorMgmtProfile.BackColor = System.Drawing.Color.Transparent
        Me.lblVisitorMgmtProfile.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblVisitorMgmtProfile.Location = New System.Drawing.Point(9, 7)
        Me.lblVisitorMgmtProfile.Name = "lblVisitorMgmtProfile"
        Me.lblVisitorMgmtProfile.Size = New System.Drawing.Size(46, 14)
        Me.lblVisitorMgmtProfile.TabIndex = 0
        Me.lblVisitorMgmtProfile.Text = "Profile"
        Me.lblVisitorMgmtProfile.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'btnProfileEdit
        '
        Me.btnProfileEdit.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.btnProfileEdit.BackColor = System.Drawing.Color.FromArgb(CType(CType(8, Byte), Integer), CType(CType(65, Byte), Integer), CType(CType(120, Byte), Integer))
        Me.btnProfileEdit.FlatAppearance.BorderSize = 0
        Me.btnProfileEdit.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnProfileEdit.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnProfileEdit.ForeColor = System.Drawing.Color.White
        Me.btnProfileEdit.Location = New System.Drawing.Point(246, 3)
        Me.btnProfileEdit.Name = "btnProfileEdit"
        Me.btnProfileEdit.Size = New System.Drawing.Size(52, 20)
        Me.btnProfileEdit.TabIndex = 5
        Me.btnProfileEdit.Text = "Edit"
        Me.btnProfileEdit.UseVisualStyleBackColor = False
        '
        'btnProfileClone
        '
        Me.btnProfileClone.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.btnProfileClone.BackColor = System.Drawing.Color.FromArgb(CType(CType(21, Byte), Integer), CType(CType(154, Byte), Integer), CType(CType(237, Byte), Integer))
        Me.btnProfileClone.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.btnProfileClone.FlatAppearance.BorderSize = 0
        Me.btnProfileClone.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnProfileClone.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnProfileClone.ForeColor = System.Drawing.Color.White
        Me.btnProfileClone.Location = New System.Drawing.Point(362, 3)
        Me.btnProfileClone.Name = "btnProfileClone"
        Me.btnProfileClone.Size = New System.Drawing.Size(52, 20)
        Me.btnProfileClone.TabIndex = 6
        Me.btnProfileClone.Text = "Clone"
        Me.btnProfileClone.UseVisualStyleBackColor = False
        '
        'btnProfileDelete
        '
        Me.btnProfileDelete.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.btnProfileDelete.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(28, Byte), Integer), CType(CType(23, Byte), Integer))
        Me.btnProfileDelete.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.btnProfileDelete.FlatAppearance.BorderSize = 0
        Me.btnProfileDelete.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnProfileDelete.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnProfileDelete.ForeColor = System.Drawing.Color.White
        Me.btnProfileDelete.Location = New System.Drawing.Point(304, 3)
        Me.btnProfileDelete.Name = "btnProfileDelete"
        Me.btnProfileDelete.Size = New System.Drawing.Size(52, 20)
        Me.btnProfileDelete.TabIndex = 4
        Me.btnProfileDelete.Text = "Delete"
        Me.btnProfileDelete.UseVisualStyleBackColor = False
        '
        'btnProfileNew
        '
        Me.btnProfileNew.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.btnProfileNew.BackColor = System.Drawing.Color.FromArgb(CType(CType(119, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(35, Byte), Integer))
        Me.btnProfileNew.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.btnProfileNew.FlatAppearance.BorderSize = 0
        Me.btnProfileNew.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnProfileNew.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnProfileNew.ForeColor = System.Drawing.Color.White
        Me.btnProfileNew.Location = New System.Drawing.Point(188, 3)
        Me.btnProfileNew.Name = "btnProfileNew"
        Me.btnProfileNew.Size = New System.Drawing.Size(52, 20)
        Me.btnProfileNew.TabIndex = 3
        Me.btnProfileNew.Text = "New"
        Me.btnProfileNew.UseVisualStyleBackColor = False
        '
        'btnDownQuestion
        '
        Me.btnDownQuestion.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.btnDownQuestion.BackColor = System.Drawing.Color.FromArgb(CType(CType(8, Byte), Integer), CType(CType(65, Byte), Integer), CType(CType(120, Byte), Integer))
        Me.btnDownQuestion.Enabled = False
        Me.btnDownQuestion.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.btnDownQuestion.FlatAppearance.BorderSize = 0
        Me.btnDownQuestion.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnDownQuestion.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnDownQuestion.ForeColor = System.Drawing.Color.White
        Me.btnDownQuestion.Location = New System.Drawing.Point(105, 161)
        Me.btnDownQuestion.Name = "btnDownQuestion"
        Me.btnDownQuestion.Size = New System.Drawing.Size(52, 20)
        Me.btnDownQuestion.TabIndex = 11
        Me.btnDownQuestion.Text = "Down"
        Me.btnDownQuestion.UseVisualStyleBackColor = False
        '
        'btnDeleteQuestion
        '
        Me.btnDeleteQuestion.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.btnDeleteQuestion.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(28, Byte), Integer), CType(CType(23, Byte), Integer))
        Me.btnDeleteQuestion.Enabled = False
        Me.btnDeleteQuestion.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.btnDeleteQuestion.FlatAppearance.BorderSize = 0
        Me.btnDeleteQuestion.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnDeleteQuestion.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnDeleteQuestion.ForeColor = System.Drawing.Color.White
        Me.btnDeleteQuestion.Location = New System.Drawing.Point(304, 161)
        Me.btnDeleteQuestion.Name = "btnDeleteQuestion"
        Me.btnDeleteQuestion.Size = New System.Drawing.Size(52, 20)
        Me.btnDeleteQuestion.TabIndex = 9
        Me.btnDeleteQuestion.Text = "Delete"
        Me.btnDeleteQuestion.UseVisualStyleBackColor = False
        '
        'btnNewQuestion
        '
        Me.btnNewQuestion.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.btnNewQuestion.BackColor = System.Drawing.Color.FromArgb(CType(CType(119, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(35, Byte), Integer))
        Me.btnNewQuestion.Enabled = False
        Me.btnNewQuestion.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.btnNewQuestion.FlatAppearance.BorderSize = 0
        Me.btnNewQuestion.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnNewQuestion.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnNewQuestion.ForeColor = System.Drawing.Color.White
        Me.btnNewQuestion.Location = New System.Drawing.Point(188, 161)
        Me.btnNewQuestion.Name = "btnNewQuestion"
        Me.btnNewQuestion.Size = New System.Drawing.Size(52, 20)
        Me.btnNewQuestion.TabIndex = 7
        Me.btnNewQuestion.Text = "New"
        Me.btnNewQuestion.UseVisualStyleBackColor = False
        '
        'btnEditQuestion
        '
        Me.btnEditQuestion.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.btnEditQuestion.BackColor = System.Drawing.Color.FromArgb(CType(CType(8, Byte), Integer), CType(CType(65, Byte), Integer), CType(CType(120, Byte), Integer))
        Me.btnEditQuestion.Enabled = False
        Me.btnEditQuestion.FlatAppearance.BorderSize = 0
        Me.btnEditQuestion.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnEditQuestion.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnEditQuestion.ForeColor = System.Drawing.Color.White
        Me.btnEditQuestion.Location = New System.Drawing.Point(246, 161)
        Me.btnEditQuestion.Name = "btnEditQuestion"
        Me.btnEditQuestion.Size = New System.Drawing.Size(52, 20)
        Me.btnEditQuestion.TabIndex = 8
        Me.btnEditQuestion.Text = "Edit"
        Me.btnEditQuestion.UseVisualStyleBackColor = False
        '
        'lstGuestQuestions
        '
        Me.lstGuestQuestions.AccessibleRole = System.Windows.Forms.AccessibleRole.TitleBar
        Me.lstGuestQuestions.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.lstGuestQuestions.BackColor = System.Drawing.Color.White
        Me.lstGuestQuestions.Font = New System.Drawing.Font("Microsoft Sans Serif", 5.25!, System.Drawing.FontStyle.Bold)
        Me.lstGuestQuestions.ForeColor = System.Drawing.Color.Black
        Me.lstGuestQuestions.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.Nonclickable
        Me.lstGuestQuestions.HideSelection = False
        Me.lstGuestQuestions.Location = New System.Drawing.Point(9, 29)
        Me.lstGuestQuestions.MultiSelect = False
        Me.lstGuestQuestions.Name = "lstGuestQuestions"
        Me.lstGuestQuestions.OwnerDraw = True
        Me.lstGuestQuestions.Size = New System.Drawing.Size(408, 128)
        Me.lstGuestQuestions.TabIndex = 4
        Me.lstGuestQuestions.UseCompatibleStateImageBehavior = False
        '
        'tabBadgeAssign
        '
        Me.tabBadgeAssign.BackColor = System.Drawing.Color.White
        Me.tabBadgeAssign.Controls.Add(Me.chkAllowNonNumericIDs)
        Me.tabBadgeAssign.Controls.Add(Me.chkGuestRequirePasswordToAssignBadge)
        Me.tabBadgeAssign.Controls.Add(Me.chkGuestAssignBadgeEnabled)
        Me.tabBadgeAssign.Location = New System.Drawing.Point(4, 21)
        Me.tabBadgeAssign.Name = "tabBadgeAssign"
        Me.tabBadgeAssign.Padding = New System.Windows.Forms.Padding(3)
        Me.tabBadgeAssign.Size = New System.Drawing.Size(425, 177)
        Me.tabBadgeAssign.TabIndex = 21
        Me.tabBadgeAssign.Text = "Badge Assign"
        '
        'chkAllowNonNumericIDs
        '
        Me.chkAllowNonNumericIDs.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.chkAllowNonNumericIDs.AutoSize = True
        Me.chkAllowNonNumericIDs.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.chkAllowNonNumericIDs.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.chkAllowNonNumericIDs.Checked = False
        Me.chkAllowNonNumericIDs.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkAllowNonNumericIDs.Location = New System.Drawing.Point(101, 101)
        Me.chkAllowNonNumericIDs.Margin = New System.Windows.Forms.Padding(0)
        Me.chkAllowNonNumericIDs.MaximumSize = New System.Drawing.Size(250, 24)
        Me.chkAllowNonNumericIDs.MinimumSize = New System.Drawing.Size(96, 12)
        Me.chkAllowNonNumericIDs.Name = "chkAllowNonNumericIDs"
        Me.chkAllowNonNumericIDs.Size = New System.Drawing.Size(177, 15)
        Me.chkAllowNonNumericIDs.TabIndex = 2
        Me.chkAllowNonNumericIDs.Text = "Allow Non-Numeric IDs"
        '
        'chkGuestRequirePasswordToAssignBadge
        '
        Me.chkGuestRequirePasswordToAssignBadge.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.chkGuestRequirePasswordToAssignBadge.AutoSize = True
        Me.chkGuestRequirePasswordToAssignBadge.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.chkGuestRequirePasswordToAssignBadge.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.chkGuestRequirePasswordToAssignBadge.Checked = False
        Me.chkGuestRequirePasswordToAssignBadge.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkGuestRequirePasswordToAssignBadge.Location = New System.Drawing.Point(123, 86)
        Me.chkGuestRequirePasswordToAssignBadge.Margin = New System.Windows.Forms.Padding(0)
        Me.chkGuestRequirePasswordToAssignBadge.MaximumSize = New System.Drawing.Size(200, 24)
        Me.chkGuestRequirePasswordToAssignBadge.MinimumSize = New System.Drawing.Size(96, 12)
        Me.chkGuestRequirePasswordToAssignBadge.Name = "chkGuestRequirePasswordToAssignBadge"
        Me.chkGuestRequirePasswordToAssignBadge.Size = New System.Drawing.Size(200, 15)
        Me.chkGuestRequirePasswordToAssignBadge.TabIndex = 1
        Me.chkGuestRequirePasswordToAssignBadge.Text = "Require administrative password"
        '
        'chkGuestAssignBadgeEnabled
        '
        Me.chkGuestAssignBadgeEnabled.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.chkGuestAssignBadgeEnabled.AutoSize = True
        Me.chkGuestAssignBadgeEnabled.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.chkGuestAssignBadgeEnabled.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.chkGuestAssignBadgeEnabled.Checked = False
        Me.chkGuestAssignBadgeEnabled.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkGuestAssignBadgeEnabled.Location = New System.Drawing.Point(101, 70)
        Me.chkGuestAssignBadgeEnabled.Margin = New System.Windows.Forms.Padding(0)
        Me.chkGuestAssignBadgeEnabled.MaximumSize = New System.Drawing.Size(250, 24)
        Me.chkGuestAssignBadgeEnabled.MinimumSize = New System.Drawing.Size(96, 12)
        Me.chkGuestAssignBadgeEnabled.Name = "chkGuestAssignBadgeEnabled"
        Me.chkGuestAssignBadgeEnabled.Size = New System.Drawing.Size(250, 15)
        Me.chkGuestAssignBadgeEnabled.TabIndex = 0
        Me.chkGuestAssignBadgeEnabled.Text = "Show Assign Badge button on Sign In screen"
        '
        'tabLabelPrinting
        '
        Me.tabLabelPrinting.AutoScroll = True
        Me.tabLabelPrinting.AutoScrollMargin = New System.Drawing.Size(3, 3)
        Me.tabLabelPrinting.AutoScrollMinSize = New System.Drawing.Size(3, 3)
        Me.tabLabelPrinting.BackColor = System.Drawing.Color.White
        Me.tabLabelPrinting.Controls.Add(Me.lblPrinterName)
        Me.tabLabelPrinting.Controls.Add(Me.btnDesignerTemplates)
        Me.tabLabelPrinting.Controls.Add(Me.btnPreviewTemplate)
        Me.tabLabelPrinting.Controls.Add(Me.btnRefreshTemplates)
        Me.tabLabelPrinting.Controls.Add(Me.cmbPrintTemplates)
        Me.tabLabelPrinting.Controls.Add(Me.btnBrowseTemplate)
        Me.tabLabelPrinting.Controls.Add(Me.chkDontPrintForStaff)
        Me.tabLabelPrinting.Controls.Add(Me.chkPrintPreview)
        Me.tabLabelPrinting.Controls.Add(Me.dgvTemplateFields)
        Me.tabLabelPrinting.Controls.Add(Me.PictureBoxTemplate)
        Me.tabLabelPrinting.Controls.Add(Me.txtTemplatePath)
        Me.tabLabelPrinting.Controls.Add(Me.cmbPrinter)
        Me.tabLabelPrinting.Controls.Add(Me.chkEnablePrinting)
        Me.tabLabelPrinting.Controls.Add(Me.lblTemplatePath)
        Me.tabLabelPrinting.Controls.Add(Me.chkClosePrintPreview)
        Me.tabLabelPrinting.Location = New System.Drawing.Point(4, 21)
        Me.tabLabelPrinting.Name = "tabLabelPrinting"
        Me.tabLabelPrinting.Padding = New System.Windows.Forms.Padding(3)
        Me.tabLabelPrinting.Size = New System.Drawing.Size(425, 177)
        Me.tabLabelPrinting.TabIndex = 0
        Me.tabLabelPrinting.Text = "Label Printing"
        '
        'lblPrinterName
        '
        Me.lblPrinterName.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPrinterName.Location = New System.Drawing.Point(15, 33)
        Me.lblPrinterName.Name = "lblPrinterName"
        Me.lblPrinterName.Size = New System.Drawing.Size(49, 13)
        Me.lblPrinterName.TabIndex = 17
        Me.lblPrinterName.Text = "Printer"
        Me.lblPrinterName.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'btnDesignerTemplates
        '
        Me.btnDesignerTemplates.BackColor = System.Drawing.Color.FromArgb(CType(CType(253, Byte), Integer), CType(CType(183, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.btnDesignerTemplates.FlatAppearance.BorderSize = 0
        Me.btnDesignerTemplates.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnDesignerTemplates.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnDesignerTemplates.ForeColor = System.Drawing.Color.White
        Me.btnDesignerTemplates.Image = CType(resources.GetObject("btnDesignerTemplates.Image"), System.Drawing.Image)
        Me.btnDesignerTemplates.Location = New System.Drawing.Point(193, 47)
        Me.btnDesignerTemplates.MaximumSize = New System.Drawing.Size(40, 12)
        Me.btnDesignerTemplates.MinimumSize = New System.Drawing.Size(40, 12)
        Me.btnDesignerTemplates.Name = "btnDesignerTemplates"
        Me.btnDesignerTemplates.Size = New System.Drawing.Size(40, 12)
        Me.btnDesignerTemplates.TabIndex = 6
        Me.btnDesignerTemplates.Text = " Designer"
        Me.btnDesignerTemplates.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnDesignerTemplates.UseVisualStyleBackColor = False
        Me.btnDesignerTemplates.Visible = False
        '
        'btnPreviewTemplate
        '
        Me.btnPreviewTemplate.BackColor = System.Drawing.Color.FromArgb(CType(CType(253, Byte), Integer), CType(CType(183, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.btnPreviewTemplate.FlatAppearance.BorderSize = 0
        Me.btnPreviewTemplate.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnPreviewTemplate.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnPreviewTemplate.ForeColor = System.Drawing.Color.White
        Me.btnPreviewTemplate.Image = CType(resources.GetObject("btnPreviewTemplate.Image"), System.Drawing.Image)
        Me.btnPreviewTemplate.Location = New System.Drawing.Point(239, 47)
        Me.btnPreviewTemplate.MaximumSize = New System.Drawing.Size(40, 12)
        Me.btnPreviewTemplate.MinimumSize = New System.Drawing.Size(40, 12)
        Me.btnPreviewTemplate.Name = "btnPreviewTemplate"
        Me.btnPreviewTemplate.Size = New System.Drawing.Size(40, 12)
        Me.btnPreviewTemplate.TabIndex = 14
        Me.btnPreviewTemplate.Text = " Preview"
        Me.btnPreviewTemplate.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnPreviewTemplate.UseVisualStyleBackColor = False
        Me.btnPreviewTemplate.Visible = False
        '
        'btnRefreshTemplates
        '
        Me.btnRefreshTemplates.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(149, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.btnRefreshTemplates.FlatAppearance.BorderSize = 0
        Me.btnRefreshTemplates.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnRefreshTemplates.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnRefreshTemplates.ForeColor = System.Drawing.Color.White
        Me.btnRefreshTemplates.Image = CType(resources.GetObject("btnRefreshTemplates.Image"), System.Drawing.Image)
        Me.btnRefreshTemplates.Location = New System.Drawing.Point(174, 47)
        Me.btnRefreshTemplates.MaximumSize = New System.Drawing.Size(15, 12)
        Me.btnRefreshTemplates.MinimumSize = New System.Drawing.Size(15, 12)
        Me.btnRefreshTemplates.Name = "btnRefreshTemplates"
        Me.btnRefreshTemplates.Size = New System.Drawing.Size(15, 12)
        Me.btnRefreshTemplates.TabIndex = 13
        Me.btnRefreshTemplates.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnRefreshTemplates.UseVisualStyleBackColor = False
        Me.btnRefreshTemplates.Visible = False
        '
        'cmbPrintTemplates
        '
        Me.cmbPrintTemplates.BackColor = System.Drawing.SystemColors.Window
        Me.cmbPrintTemplates.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbPrintTemplates.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbPrintTemplates.FormattingEnabled = True
        Me.cmbPrintTemplates.Location = New System.Drawing.Point(64, 47)
        Me.cmbPrintTemplates.Name = "cmbPrintTemplates"
        Me.cmbPrintTemplates.Size = New System.Drawing.Size(106, 21)
        Me.cmbPrintTemplates.TabIndex = 2
        Me.cmbPrintTemplates.Visible = False
        '
        'btnBrowseTemplate
        '
        Me.btnBrowseTemplate.BackColor = System.Drawing.Color.FromArgb(CType(CType(8, Byte), Integer), CType(CType(65, Byte), Integer), CType(CType(120, Byte), Integer))
        Me.btnBrowseTemplate.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnBrowseTemplate.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnBrowseTemplate.ForeColor = System.Drawing.Color.White
        Me.btnBrowseTemplate.Location = New System.Drawing.Point(174, 47)
        Me.btnBrowseTemplate.MaximumSize = New System.Drawing.Size(40, 12)
        Me.btnBrowseTemplate.MinimumSize = New System.Drawing.Size(33, 12)
        Me.btnBrowseTemplate.Name = "btnBrowseTemplate"
        Me.btnBrowseTemplate.Size = New System.Drawing.Size(40, 12)
        Me.btnBrowseTemplate.TabIndex = 12
        Me.btnBrowseTemplate.Text = "Browse"
        Me.btnBrowseTemplate.UseCompatibleTextRendering = True
        Me.btnBrowseTemplate.UseVisualStyleBackColor = False
        '
        'chkDontPrintForStaff
        '
        Me.chkDontPrintForStaff.AutoSize = True
        Me.chkDontPrintForStaff.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.chkDontPrintForStaff.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.chkDontPrintForStaff.Checked = False
        Me.chkDontPrintForStaff.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkDontPrintForStaff.Location = New System.Drawing.Point(43, 61)
        Me.chkDontPrintForStaff.Margin = New System.Windows.Forms.Padding(0)
        Me.chkDontPrintForStaff.MaximumSize = New System.Drawing.Size(200, 24)
        Me.chkDontPrintForStaff.MinimumSize = New System.Drawing.Size(96, 12)
        Me.chkDontPrintForStaff.Name = "chkDontPrintForStaff"
        Me.chkDontPrintForStaff.Size = New System.Drawing.Size(193, 15)
        Me.chkDontPrintForStaff.TabIndex = 3
        Me.chkDontPrintForStaff.Text = "Don't print labels for Staff"
        '
        'chkPrintPreview
        '
        Me.chkPrintPreview.AutoSize = True
        Me.chkPrintPreview.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.chkPrintPreview.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.chkPrintPreview.Checked = False
        Me.chkPrintPreview.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkPrintPreview.Location = New System.Drawing.Point(43, 77)
        Me.chkPrintPreview.Margin = New System.Windows.Forms.Padding(0)
        Me.chkPrintPreview.MaximumSize = New System.Drawing.Size(200, 24)
        Me.chkPrintPreview.MinimumSize = New System.Drawing.Size(96, 12)
        Me.chkPrintPreview.Name = "chkPrintPreview"
        Me.chkPrintPreview.Size = New System.Drawing.Size(157, 15)
        Me.chkPrintPreview.TabIndex = 4
        Me.chkPrintPreview.Text = "Show Print Preview"
        '
        'dgvTemplateFields
        '
        Me.dgvTemplateFields.AllowUserToAddRows = False
        Me.dgvTemplateFields.AllowUserToDeleteRows = False
        Me.dgvTemplateFields.AllowUserToResizeRows = False
        DataGridViewCellStyle1.BackColor = System.Drawing.Color.White
        DataGridViewCellStyle1.ForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle1.Padding = New System.Windows.Forms.Padding(10, 3, 3, 3)
        Me.dgvTemplateFields.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle1
        Me.dgvTemplateFields.AutoSizeRowsMode = System.Windows.Forms.DataGridViewAutoSizeRowsMode.DisplayedCells
        Me.dgvTemplateFields.BackgroundColor = System.Drawing.Color.White
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle2.BackColor = System.Drawing.Color.FromArgb(CType(CType(8, Byte), Integer), CType(CType(65, Byte), Integer), CType(CType(120, Byte), Integer))
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.Color.White
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvTemplateFields.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle2
        Me.dgvTemplateFields.ColumnHeadersHeight = 44
        Me.dgvTemplateFields.ColumnIDCaption = Nothing
        Me.dgvTemplateFields.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.TemplateNameCaption, Me.ColumnUserField, Me.ColumnFieldName})
        Me.dgvTemplateFields.ColumnSortingList = Nothing
        Me.dgvTemplateFields.CopyDataGridViewCell = CType(CopyDataGridViewCellClass1, HelperLibrary.ICopyDataGridViewCell)
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle3.BackColor = System.Drawing.Color.White
        DataGridViewCellStyle3.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle3.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        DataGridViewCellStyle3.Padding = New System.Windows.Forms.Padding(10, 3, 3, 3)
        DataGridViewCellStyle3.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle3.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle3.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgvTemplateFields.DefaultCellStyle = DataGridViewCellStyle3
        Me.dgvTemplateFields.EnableHeadersVisualStyles = False
        Me.dgvTemplateFields.GridColor = System.Drawing.Color.White
        Me.dgvTemplateFields.IsPrintFooter = False
        Me.dgvTemplateFields.Location = New System.Drawing.Point(12, 109)
        Me.dgvTemplateFields.MultiSelect = False
        Me.dgvTemplateFields.Name = "dgvTemplateFields"
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle4.BackColor = System.Drawing.Color.White
        DataGridViewCellStyle4.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle4.ForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle4.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle4.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle4.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvTemplateFields.RowHeadersDefaultCellStyle = DataGridViewCellStyle4
        Me.dgvTemplateFields.RowHeadersVisible = False
        Me.dgvTemplateFields.RowHeadersWidth = 82
        DataGridViewCellStyle5.BackColor = System.Drawing.Color.FromArgb(CType(CType(247, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(252, Byte), Integer))
        Me.dgvTemplateFields.RowsDefaultCellStyle = DataGridViewCellStyle5
        Me.dgvTemplateFields.RowTemplate.Height = 9
        Me.dgvTemplateFields.Size = New System.Drawing.Size(396, 74)
        Me.dgvTemplateFields.TabIndex = 10
        Me.dgvTemplateFields.UseGradientHeaders = False
        '
        'TemplateNameCaption
        '
        Me.TemplateNameCaption.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.ColumnHeader
        DataGridViewCellStyle6.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle6.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.TemplateNameCaption.DefaultCellStyle = DataGridViewCellStyle6
        Me.TemplateNameCaption.FillWeight = 52.0!
        Me.TemplateNameCaption.HeaderText = "Template Field Name"
        Me.TemplateNameCaption.MinimumWidth = 110
        Me.TemplateNameCaption.Name = "TemplateNameCaption"
        Me.TemplateNameCaption.Width = 111
        '
        'ColumnUserField
        '
        Me.ColumnUserField.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.ColumnUserField.FillWeight = 53.0!
        Me.ColumnUserField.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ColumnUserField.HeaderText = "User Field Name"
        Me.ColumnUserField.MinimumWidth = 210
        Me.ColumnUserField.Name = "ColumnUserField"
        '
        'ColumnFieldName
        '
        Me.ColumnFieldName.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        DataGridViewCellStyle7.BackColor = System.Drawing.SystemColors.ActiveCaption
        Me.ColumnFieldName.DefaultCellStyle = DataGridViewCellStyle7
        Me.ColumnFieldName.FillWeight = 2.0!
        Me.ColumnFieldName.HeaderText = "Template Field Name"
        Me.ColumnFieldName.MinimumWidth = 3
        Me.ColumnFieldName.Name = "ColumnFieldName"
        Me.ColumnFieldName.ReadOnly = True
        Me.ColumnFieldName.Width = 3
        '
        'PictureBoxTemplate
        '
        Me.PictureBoxTemplate.Location = New System.Drawing.Point(266, 17)
        Me.PictureBoxTemplate.Name = "PictureBoxTemplate"
        Me.PictureBoxTemplate.Size = New System.Drawing.Size(124, 62)
        Me.PictureBoxTemplate.TabIndex = 15
        Me.PictureBoxTemplate.TabStop = False
        '
        'txtTemplatePath
        '
        Me.txtTemplatePath.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtTemplatePath.Location = New System.Drawing.Point(64, 47)
        Me.txtTemplatePath.Name = "txtTemplatePath"
        Me.txtTemplatePath.ReadOnly = True
        Me.txtTemplatePath.Size = New System.Drawing.Size(106, 20)
        Me.txtTemplatePath.TabIndex = 4
        '
        'cmbPrinter
        '
        Me.cmbPrinter.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbPrinter.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbPrinter.FormattingEnabled = True
        Me.cmbPrinter.Location = New System.Drawing.Point(64, 31)
        Me.cmbPrinter.Name = "cmbPrinter"
        Me.cmbPrinter.Size = New System.Drawing.Size(106, 21)
        Me.cmbPrinter.TabIndex = 1
        '
        'chkEnablePrinting
        '
        Me.chkEnablePrinting.AutoSize = True
        Me.chkEnablePrinting.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.chkEnablePrinting.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.chkEnablePrinting.Checked = False
        Me.chkEnablePrinting.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkEnablePrinting.Location = New System.Drawing.Point(22, 17)
        Me.chkEnablePrinting.Margin = New System.Windows.Forms.Padding(0)
        Me.chkEnablePrinting.MaximumSize = New System.Drawing.Size(200, 24)
        Me.chkEnablePrinting.MinimumSize = New System.Drawing.Size(96, 12)
        Me.chkEnablePrinting.Name = "chkEnablePrinting"
        Me.chkEnablePrinting.Size = New System.Drawing.Size(132, 15)
        Me.chkEnablePrinting.TabIndex = 0
        Me.chkEnablePrinting.Text = "Enable printing"
        '
        'lblTemplatePath
        '
        Me.lblTemplatePath.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTemplatePath.Location = New System.Drawing.Point(14, 49)
        Me.lblTemplatePath.Name = "lblTemplatePath"
        Me.lblTemplatePath.Size = New System.Drawing.Size(49, 13)
        Me.lblTemplatePath.TabIndex = 3
        Me.lblTemplatePath.Text = "Template Path"
        Me.lblTemplatePath.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'chkClosePrintPreview
        '
        Me.chkClosePrintPreview.AutoSize = True
        Me.chkClosePrintPreview.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.chkClosePrintPreview.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.chkClosePrintPreview.Checked = False
        Me.chkClosePrintPreview.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkClosePrintPreview.Location = New System.Drawing.Point(64, 93)
        Me.chkClosePrintPreview.Margin = New System.Windows.Forms.Padding(0)
        Me.chkClosePrintPreview.MaximumSize = New System.Drawing.Size(280, 24)
        Me.chkClosePrintPreview.MinimumSize = New System.Drawing.Size(96, 12)
        Me.chkClosePrintPreview.Name = "chkClosePrintPreview"
        Me.chkClosePrintPreview.Size = New System.Drawing.Size(280, 15)
        Me.chkClosePrintPreview.TabIndex = 5
        Me.chkClosePrintPreview.Text = "Close Print Preview when print is pressed"
        '
        'tabLabelAlerts
        '
        Me.tabLabelAlerts.BackColor = System.Drawing.Color.White
        Me.tabLabelAlerts.Controls.Add(Me.nudLowLabelWarning)
        Me.tabLabelAlerts.Controls.Add(Me.nudInitialLabelCount)
        Me.tabLabelAlerts.Controls.Add(Me.txtLabelAlertEmail)
        Me.tabLabelAlerts.Controls.Add(Me.lblLabelAlertEmail)
        Me.tabLabelAlerts.Controls.Add(Me.lblCurrentLabelCount)
        Me.tabLabelAlerts.Controls.Add(Me.lblLowLabelWarning)
        Me.tabLabelAlerts.Controls.Add(Me.lblInitialLabelCount)
        Me.tabLabelAlerts.Controls.Add(Me.chkSendLabelAlerts)
        Me.tabLabelAlerts.Location = New System.Drawing.Point(4, 21)
        Me.tabLabelAlerts.Name = "tabLabelAlerts"
        Me.tabLabelAlerts.Padding = New System.Windows.Forms.Padding(3)
        Me.tabLabelAlerts.Size = New System.Drawing.Size(425, 177)
        Me.tabLabelAlerts.TabIndex = 23
        Me.tabLabelAlerts.Text = "Label Alerts"
        '
        'nudLowLabelWarning
        '
        Me.nudLowLabelWarning.BackColor = System.Drawing.SystemColors.Window
        Me.nudLowLabelWarning.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.nudLowLabelWarning.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.nudLowLabelWarning.Location = New System.Drawing.Point(191, 75)
        Me.nudLowLabelWarning.Maximum = New Decimal(New Integer() {2000, 0, 0, 0})
        Me.nudLowLabelWarning.Name = "nudLowLabelWarning"
        Me.nudLowLabelWarning.Size = New System.Drawing.Size(45, 20)
        Me.nudLowLabelWarning.TabIndex = 3
        Me.nudLowLabelWarning.Value = New Decimal(New Integer() {10, 0, 0, 0})
        '
        'nudInitialLabelCount
        '
        Me.nudInitialLabelCount.BackColor = System.Drawing.SystemColors.Window
        Me.nudInitialLabelCount.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.nudInitialLabelCount.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.nudInitialLabelCount.Location = New System.Drawing.Point(191, 59)
        Me.nudInitialLabelCount.Maximum = New Decimal(New Integer() {2000, 0, 0, 0})
        Me.nudInitialLabelCount.Name = "nudInitialLabelCount"
        Me.nudInitialLabelCount.Size = New System.Drawing.Size(45, 20)
        Me.nudInitialLabelCount.TabIndex = 1
        Me.nudInitialLabelCount.Value = New Decimal(New Integer() {50, 0, 0, 0})
        '
        'txtLabelAlertEmail
        '
        Me.txtLabelAlertEmail.BackColor = System.Drawing.SystemColors.Window
        Me.txtLabelAlertEmail.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtLabelAlertEmail.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtLabelAlertEmail.Location = New System.Drawing.Point(191, 90)
        Me.txtLabelAlertEmail.Name = "txtLabelAlertEmail"
        Me.txtLabelAlertEmail.Size = New System.Drawing.Size(100, 20)
        Me.txtLabelAlertEmail.TabIndex = 7
        '
        'lblLabelAlertEmail
        '
        Me.lblLabelAlertEmail.AutoSize = True
        Me.lblLabelAlertEmail.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLabelAlertEmail.Location = New System.Drawing.Point(78, 91)
        Me.lblLabelAlertEmail.MaximumSize = New System.Drawing.Size(106, 14)
        Me.lblLabelAlertEmail.MinimumSize = New System.Drawing.Size(106, 14)
        Me.lblLabelAlertEmail.Name = "lblLabelAlertEmail"
        Me.lblLabelAlertEmail.Size = New System.Drawing.Size(106, 14)
        Me.lblLabelAlertEmail.TabIndex = 6
        Me.lblLabelAlertEmail.Text = "Label Alert email"
        Me.lblLabelAlertEmail.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblCurrentLabelCount
        '
        Me.lblCurrentLabelCount.AutoSize = True
        Me.lblCurrentLabelCount.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCurrentLabelCount.Location = New System.Drawing.Point(113, 105)
        Me.lblCurrentLabelCount.MaximumSize = New System.Drawing.Size(130, 14)
        Me.lblCurrentLabelCount.MinimumSize = New System.Drawing.Size(97, 14)
        Me.lblCurrentLabelCount.Name = "lblCurrentLabelCount"
        Me.lblCurrentLabelCount.Size = New System.Drawing.Size(119, 14)
        Me.lblCurrentLabelCount.TabIndex = 5
        Me.lblCurrentLabelCount.Text = "Current label count:"
        '
        'lblLowLabelWarning
        '
        Me.lblLowLabelWarning.AutoSize = True
        Me.lblLowLabelWarning.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLowLabelWarning.Location = New System.Drawing.Point(78, 75)
        Me.lblLowLabelWarning.MaximumSize = New System.Drawing.Size(106, 14)
        Me.lblLowLabelWarning.MinimumSize = New System.Drawing.Size(106, 14)
        Me.lblLowLabelWarning.Name = "lblLowLabelWarning"
        Me.lblLowLabelWarning.Size = New System.Drawing.Size(106, 14)
        Me.lblLowLabelWarning.TabIndex = 4
        Me.lblLowLabelWarning.Text = "Low label warning"
        Me.lblLowLabelWarning.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblInitialLabelCount
        '
        Me.lblInitialLabelCount.AutoSize = True
        Me.lblInitialLabelCount.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblInitialLabelCount.Location = New System.Drawing.Point(78, 59)
        Me.lblInitialLabelCount.MaximumSize = New System.Drawing.Size(106, 14)
        Me.lblInitialLabelCount.MinimumSize = New System.Drawing.Size(106, 14)
        Me.lblInitialLabelCount.Name = "lblInitialLabelCount"
        Me.lblInitialLabelCount.Size = New System.Drawing.Size(106, 14)
        Me.lblInitialLabelCount.TabIndex = 2
        Me.lblInitialLabelCount.Text = "Initial label count"
        Me.lblInitialLabelCount.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'chkSendLabelAlerts
        '
        Me.chkSendLabelAlerts.AutoSize = True
        Me.chkSendLabelAlerts.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.chkSendLabelAlerts.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.chkSendLabelAlerts.Checked = False
        Me.chkSendLabelAlerts.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkSendLabelAlerts.Location = New System.Drawing.Point(113, 42)
        Me.chkSendLabelAlerts.Margin = New System.Windows.Forms.Padding(0)
        Me.chkSendLabelAlerts.MaximumSize = New System.Drawing.Size(200, 24)
        Me.chkSendLabelAlerts.MinimumSize = New System.Drawing.Size(96, 12)
        Me.chkSendLabelAlerts.Name = "chkSendLabelAlerts"
        Me.chkSendLabelAlerts.Size = New System.Drawing.Size(143, 15)
        Me.chkSendLabelAlerts.TabIndex = 0
        Me.chkSendLabelAlerts.Text = "Send label Alerts"
        '
        'tabIDScanner
        '
        Me.tabIDScanner.BackColor = System.Drawing.Color.White
        Me.tabIDScanner.Controls.Add(Me.cmbPicFromIdImage)
        Me.tabIDScanner.Controls.Add(Me.gbCropped)
        Me.tabIDScanner.Controls.Add(Me.gbFront)
    End Sub

End Class
