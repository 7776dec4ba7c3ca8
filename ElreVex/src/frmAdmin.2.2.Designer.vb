Partial Public Class frmAdmin
    Inherits ElreVex.frmBase

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponentPart3()
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim CopyDataGridViewCellClass1 As HelperLibrary.AdvDataGridView.CopyDataGridViewCellClass = New HelperLibrary.AdvDataGridView.CopyDataGridViewCellClass()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.chkHideBackButtonOnCancel.Name = "chkHideBackButtonOnCancel"
        Me.chkHideBackButtonOnCancel.Size = New System.Drawing.Size(168, 16)
        Me.chkHideBackButtonOnCancel.TabIndex = 12
        Me.chkHideBackButtonOnCancel.Text = "Hide Back Button on Cancel Screen"
        Me.chkHideBackButtonOnCancel.UseVisualStyleBackColor = True
        '
        'chkGuestSignInAutoConfirmEnabled
        '
        Me.chkGuestSignInAutoConfirmEnabled.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.chkGuestSignInAutoConfirmEnabled.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.chkGuestSignInAutoConfirmEnabled.Location = New System.Drawing.Point(3, 3)
        Me.chkGuestSignInAutoConfirmEnabled.Name = "chkGuestSignInAutoConfirmEnabled"
        Me.chkGuestSignInAutoConfirmEnabled.Size = New System.Drawing.Size(137, 16)
        Me.chkGuestSignInAutoConfirmEnabled.TabIndex = 0
        Me.chkGuestSignInAutoConfirmEnabled.Text = "Enable Auto Confirm Sign In"
        '
        'lblQuestionTimeout
        '
        Me.lblQuestionTimeout.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.lblQuestionTimeout.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.lblQuestionTimeout.Location = New System.Drawing.Point(2, 116)
        Me.lblQuestionTimeout.Name = "lblQuestionTimeout"
        Me.lblQuestionTimeout.Size = New System.Drawing.Size(84, 18)
        Me.lblQuestionTimeout.TabIndex = 7
        Me.lblQuestionTimeout.Text = "Question Timeout"
        '
        'lblQuestionTimeoutSec
        '
        Me.lblQuestionTimeoutSec.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.lblQuestionTimeoutSec.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.lblQuestionTimeoutSec.Location = New System.Drawing.Point(114, 116)
        Me.lblQuestionTimeoutSec.Name = "lblQuestionTimeoutSec"
        Me.lblQuestionTimeoutSec.Size = New System.Drawing.Size(24, 18)
        Me.lblQuestionTimeoutSec.TabIndex = 9
        Me.lblQuestionTimeoutSec.Text = "sec"
        '
        'txtGuestQuestionTimeout
        '
        Me.txtGuestQuestionTimeout.AcceptsReturn = True
        Me.txtGuestQuestionTimeout.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.txtGuestQuestionTimeout.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.txtGuestQuestionTimeout.Location = New System.Drawing.Point(87, 116)
        Me.txtGuestQuestionTimeout.MaxLength = 4
        Me.txtGuestQuestionTimeout.Name = "txtGuestQuestionTimeout"
        Me.txtGuestQuestionTimeout.Size = New System.Drawing.Size(21, 20)
        Me.txtGuestQuestionTimeout.TabIndex = 8
        Me.txtGuestQuestionTimeout.Text = "60"
        '
        'cboGuestStatusOut
        '
        Me.cboGuestStatusOut.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.cboGuestStatusOut.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboGuestStatusOut.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.cboGuestStatusOut.Location = New System.Drawing.Point(13, 98)
        Me.cboGuestStatusOut.Name = "cboGuestStatusOut"
        Me.cboGuestStatusOut.Size = New System.Drawing.Size(95, 21)
        Me.cboGuestStatusOut.TabIndex = 6
        '
        'cboGuestStatusIn
        '
        Me.cboGuestStatusIn.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.cboGuestStatusIn.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboGuestStatusIn.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.cboGuestStatusIn.Location = New System.Drawing.Point(13, 62)
        Me.cboGuestStatusIn.Name = "cboGuestStatusIn"
        Me.cboGuestStatusIn.Size = New System.Drawing.Size(95, 21)
        Me.cboGuestStatusIn.TabIndex = 4
        '
        'lblGuestStatusOut
        '
        Me.lblGuestStatusOut.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.lblGuestStatusOut.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.lblGuestStatusOut.Location = New System.Drawing.Point(10, 84)
        Me.lblGuestStatusOut.Name = "lblGuestStatusOut"
        Me.lblGuestStatusOut.Size = New System.Drawing.Size(98, 15)
        Me.lblGuestStatusOut.TabIndex = 5
        Me.lblGuestStatusOut.Text = "Out Status:"
        '
        'lblGuestStatusIn
        '
        Me.lblGuestStatusIn.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.lblGuestStatusIn.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.lblGuestStatusIn.Location = New System.Drawing.Point(10, 48)
        Me.lblGuestStatusIn.Name = "lblGuestStatusIn"
        Me.lblGuestStatusIn.Size = New System.Drawing.Size(98, 15)
        Me.lblGuestStatusIn.TabIndex = 3
        Me.lblGuestStatusIn.Text = "In Status:"
        '
        'chkGuestUseUserLogin
        '
        Me.chkGuestUseUserLogin.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.chkGuestUseUserLogin.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.chkGuestUseUserLogin.Location = New System.Drawing.Point(3, 33)
        Me.chkGuestUseUserLogin.Name = "chkGuestUseUserLogin"
        Me.chkGuestUseUserLogin.Size = New System.Drawing.Size(147, 16)
        Me.chkGuestUseUserLogin.TabIndex = 2
        Me.chkGuestUseUserLogin.Text = "Visitors Can Use Employee Login"
        '
        'cmbGuestGroups
        '
        Me.cmbGuestGroups.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.cmbGuestGroups.BorderItemColor = System.Drawing.SystemColors.Window
        Me.cmbGuestGroups.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cmbGuestGroups.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbGuestGroups.FormattingEnabled = True
        Me.cmbGuestGroups.Location = New System.Drawing.Point(208, 89)
        Me.cmbGuestGroups.Name = "cmbGuestGroups"
        Me.cmbGuestGroups.SelectedItemName = Nothing
        Me.cmbGuestGroups.SelectedItemTag = Nothing
        Me.cmbGuestGroups.Size = New System.Drawing.Size(71, 21)
        Me.cmbGuestGroups.TabIndex = 18
        '
        'cmbGuestStatuses
        '
        Me.cmbGuestStatuses.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.cmbGuestStatuses.BorderItemColor = System.Drawing.SystemColors.Window
        Me.cmbGuestStatuses.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cmbGuestStatuses.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbGuestStatuses.FormattingEnabled = True
        Me.cmbGuestStatuses.Items.AddRange(New Object() {"In"})
        Me.cmbGuestStatuses.Location = New System.Drawing.Point(208, 71)
        Me.cmbGuestStatuses.Name = "cmbGuestStatuses"
        Me.cmbGuestStatuses.SelectedItemName = Nothing
        Me.cmbGuestStatuses.SelectedItemTag = Nothing
        Me.cmbGuestStatuses.Size = New System.Drawing.Size(71, 21)
        Me.cmbGuestStatuses.TabIndex = 16
        '
        'cmbUserTypes
        '
        Me.cmbUserTypes.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.cmbUserTypes.BorderItemColor = System.Drawing.SystemColors.Window
        Me.cmbUserTypes.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cmbUserTypes.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbUserTypes.Enabled = False
        Me.cmbUserTypes.FormattingEnabled = True
        Me.cmbUserTypes.Location = New System.Drawing.Point(208, 51)
        Me.cmbUserTypes.Name = "cmbUserTypes"
        Me.cmbUserTypes.SelectedItemName = Nothing
        Me.cmbUserTypes.SelectedItemTag = Nothing
        Me.cmbUserTypes.Size = New System.Drawing.Size(71, 21)
        Me.cmbUserTypes.TabIndex = 14
        '
        'tabAlerts
        '
        Me.tabAlerts.Controls.Add(Me.lblVisitorAlertTabError)
        Me.tabAlerts.Controls.Add(Me.btnGuestSignInAlertCustomList)
        Me.tabAlerts.Controls.Add(Me.chkGuestAlertOverrideEnabled)
        Me.tabAlerts.Controls.Add(Me.chkGuestAlertSendTextCustom)
        Me.tabAlerts.Controls.Add(Me.chkGuestAlertSendEmailCustom)
        Me.tabAlerts.Controls.Add(Me.chkGuestAlertSendNoteCustom)
        Me.tabAlerts.Controls.Add(Me.chkGuestAlertSendTextDefault)
        Me.tabAlerts.Controls.Add(Me.chkGuestAlertSendEmailDefault)
        Me.tabAlerts.Controls.Add(Me.chkGuestAlertSendNoteDefault)
        Me.tabAlerts.Controls.Add(Me.rbtnGuestDefaultAlertOverrideOptions)
        Me.tabAlerts.Controls.Add(Me.rbtnGuestCustomAlertOverrideOptions)
        Me.tabAlerts.Location = New System.Drawing.Point(4, 22)
        Me.tabAlerts.Name = "tabAlerts"
        Me.tabAlerts.Size = New System.Drawing.Size(303, 139)
        Me.tabAlerts.TabIndex = 14
        Me.tabAlerts.Text = "Alerts"
        Me.tabAlerts.UseVisualStyleBackColor = True
        '
        'lblVisitorAlertTabError
        '
        Me.lblVisitorAlertTabError.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.lblVisitorAlertTabError.ForeColor = System.Drawing.Color.Red
        Me.lblVisitorAlertTabError.Location = New System.Drawing.Point(-1, -3)
        Me.lblVisitorAlertTabError.Name = "lblVisitorAlertTabError"
        Me.lblVisitorAlertTabError.Size = New System.Drawing.Size(300, 17)
        Me.lblVisitorAlertTabError.TabIndex = 0
        Me.lblVisitorAlertTabError.Text = "Error message"
        Me.lblVisitorAlertTabError.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'btnGuestSignInAlertCustomList
        '
        Me.btnGuestSignInAlertCustomList.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.btnGuestSignInAlertCustomList.BackColor = System.Drawing.Color.White
        Me.btnGuestSignInAlertCustomList.Enabled = False
        Me.btnGuestSignInAlertCustomList.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.btnGuestSignInAlertCustomList.Location = New System.Drawing.Point(19, 96)
        Me.btnGuestSignInAlertCustomList.Name = "btnGuestSignInAlertCustomList"
        Me.btnGuestSignInAlertCustomList.Size = New System.Drawing.Size(39, 18)
        Me.btnGuestSignInAlertCustomList.TabIndex = 10
        Me.btnGuestSignInAlertCustomList.Text = "Show List"
        Me.btnGuestSignInAlertCustomList.UseVisualStyleBackColor = False
        '
        'chkGuestAlertOverrideEnabled
        '
        Me.chkGuestAlertOverrideEnabled.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.chkGuestAlertOverrideEnabled.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.chkGuestAlertOverrideEnabled.Location = New System.Drawing.Point(3, 13)
        Me.chkGuestAlertOverrideEnabled.Name = "chkGuestAlertOverrideEnabled"
        Me.chkGuestAlertOverrideEnabled.Size = New System.Drawing.Size(147, 16)
        Me.chkGuestAlertOverrideEnabled.TabIndex = 1
        Me.chkGuestAlertOverrideEnabled.Text = "Enable Alert Override"
        '
        'chkGuestAlertSendTextCustom
        '
        Me.chkGuestAlertSendTextCustom.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.chkGuestAlertSendTextCustom.AutoSize = True
        Me.chkGuestAlertSendTextCustom.Enabled = False
        Me.chkGuestAlertSendTextCustom.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.chkGuestAlertSendTextCustom.Location = New System.Drawing.Point(137, 73)
        Me.chkGuestAlertSendTextCustom.Name = "chkGuestAlertSendTextCustom"
        Me.chkGuestAlertSendTextCustom.Size = New System.Drawing.Size(48, 17)
        Me.chkGuestAlertSendTextCustom.TabIndex = 9
        Me.chkGuestAlertSendTextCustom.Text = "Text"
        '
        'chkGuestAlertSendEmailCustom
        '
        Me.chkGuestAlertSendEmailCustom.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.chkGuestAlertSendEmailCustom.AutoSize = True
        Me.chkGuestAlertSendEmailCustom.Enabled = False
        Me.chkGuestAlertSendEmailCustom.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.chkGuestAlertSendEmailCustom.Location = New System.Drawing.Point(87, 73)
        Me.chkGuestAlertSendEmailCustom.Name = "chkGuestAlertSendEmailCustom"
        Me.chkGuestAlertSendEmailCustom.Size = New System.Drawing.Size(50, 17)
        Me.chkGuestAlertSendEmailCustom.TabIndex = 8
        Me.chkGuestAlertSendEmailCustom.Text = "Email"
        '
        'chkGuestAlertSendNoteCustom
        '
        Me.chkGuestAlertSendNoteCustom.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.chkGuestAlertSendNoteCustom.AutoSize = True
        Me.chkGuestAlertSendNoteCustom.Enabled = False
        Me.chkGuestAlertSendNoteCustom.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.chkGuestAlertSendNoteCustom.Location = New System.Drawing.Point(39, 73)
        Me.chkGuestAlertSendNoteCustom.Name = "chkGuestAlertSendNoteCustom"
        Me.chkGuestAlertSendNoteCustom.Size = New System.Drawing.Size(49, 17)
        Me.chkGuestAlertSendNoteCustom.TabIndex = 7
        Me.chkGuestAlertSendNoteCustom.Text = "Note"
        '
        'chkGuestAlertSendTextDefault
        '
        Me.chkGuestAlertSendTextDefault.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.chkGuestAlertSendTextDefault.AutoSize = True
        Me.chkGuestAlertSendTextDefault.Enabled = False
        Me.chkGuestAlertSendTextDefault.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.chkGuestAlertSendTextDefault.Location = New System.Drawing.Point(137, 44)
        Me.chkGuestAlertSendTextDefault.Name = "chkGuestAlertSendTextDefault"
        Me.chkGuestAlertSendTextDefault.Size = New System.Drawing.Size(48, 17)
        Me.chkGuestAlertSendTextDefault.TabIndex = 5
        Me.chkGuestAlertSendTextDefault.Text = "Text"
        '
        'chkGuestAlertSendEmailDefault
        '
        Me.chkGuestAlertSendEmailDefault.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.chkGuestAlertSendEmailDefault.AutoSize = True
        Me.chkGuestAlertSendEmailDefault.Enabled = False
        Me.chkGuestAlertSendEmailDefault.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.chkGuestAlertSendEmailDefault.Location = New System.Drawing.Point(87, 44)
        Me.chkGuestAlertSendEmailDefault.Name = "chkGuestAlertSendEmailDefault"
        Me.chkGuestAlertSendEmailDefault.Size = New System.Drawing.Size(50, 17)
        Me.chkGuestAlertSendEmailDefault.TabIndex = 4
        Me.chkGuestAlertSendEmailDefault.Text = "Email"
        '
        'chkGuestAlertSendNoteDefault
        '
        Me.chkGuestAlertSendNoteDefault.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.chkGuestAlertSendNoteDefault.AutoSize = True
        Me.chkGuestAlertSendNoteDefault.Enabled = False
        Me.chkGuestAlertSendNoteDefault.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.chkGuestAlertSendNoteDefault.Location = New System.Drawing.Point(39, 44)
        Me.chkGuestAlertSendNoteDefault.Name = "chkGuestAlertSendNoteDefault"
        Me.chkGuestAlertSendNoteDefault.Size = New System.Drawing.Size(49, 17)
        Me.chkGuestAlertSendNoteDefault.TabIndex = 3
        Me.chkGuestAlertSendNoteDefault.Text = "Note"
        '
        'rbtnGuestDefaultAlertOverrideOptions
        '
        Me.rbtnGuestDefaultAlertOverrideOptions.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.rbtnGuestDefaultAlertOverrideOptions.Checked = True
        Me.rbtnGuestDefaultAlertOverrideOptions.Enabled = False
        Me.rbtnGuestDefaultAlertOverrideOptions.Location = New System.Drawing.Point(19, 29)
        Me.rbtnGuestDefaultAlertOverrideOptions.Name = "rbtnGuestDefaultAlertOverrideOptions"
        Me.rbtnGuestDefaultAlertOverrideOptions.Size = New System.Drawing.Size(269, 17)
        Me.rbtnGuestDefaultAlertOverrideOptions.TabIndex = 2
        Me.rbtnGuestDefaultAlertOverrideOptions.TabStop = True
        Me.rbtnGuestDefaultAlertOverrideOptions.Text = "Always alert the person (or group) the visitor is here to see when someone signs " &
    "in"
        Me.rbtnGuestDefaultAlertOverrideOptions.UseVisualStyleBackColor = True
        '
        'rbtnGuestCustomAlertOverrideOptions
        '
        Me.rbtnGuestCustomAlertOverrideOptions.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.rbtnGuestCustomAlertOverrideOptions.Enabled = False
        Me.rbtnGuestCustomAlertOverrideOptions.Location = New System.Drawing.Point(19, 59)
        Me.rbtnGuestCustomAlertOverrideOptions.Name = "rbtnGuestCustomAlertOverrideOptions"
        Me.rbtnGuestCustomAlertOverrideOptions.Size = New System.Drawing.Size(166, 17)
        Me.rbtnGuestCustomAlertOverrideOptions.TabIndex = 6
        Me.rbtnGuestCustomAlertOverrideOptions.Text = "Always alert these people when someone signs in"
        Me.rbtnGuestCustomAlertOverrideOptions.UseVisualStyleBackColor = True
        '
        'tabGuestQuestions
        '
        Me.tabGuestQuestions.BackColor = System.Drawing.Color.White
        Me.tabGuestQuestions.Controls.Add(Me.btnProfileEdit)
        Me.tabGuestQuestions.Controls.Add(Me.txtProfileName)
        Me.tabGuestQuestions.Controls.Add(Me.btnProfileClone)
        Me.tabGuestQuestions.Controls.Add(Me.btnProfileDelete)
        Me.tabGuestQuestions.Controls.Add(Me.btnProfileNew)
        Me.tabGuestQuestions.Controls.Add(Me.Label7)
        Me.tabGuestQuestions.Controls.Add(Me.cmbQuestionProfiles)
        Me.tabGuestQuestions.Controls.Add(Me.btnUpQuestion)
        Me.tabGuestQuestions.Controls.Add(Me.btnDownQuestion)
        Me.tabGuestQuestions.Controls.Add(Me.btnDeleteQuestion)
        Me.tabGuestQuestions.Controls.Add(Me.btnNewQuestion)
        Me.tabGuestQuestions.Controls.Add(Me.btnEditQuestion)
        Me.tabGuestQuestions.Controls.Add(Me.lstGuestQuestions)
        Me.tabGuestQuestions.Location = New System.Drawing.Point(4, 22)
        Me.tabGuestQuestions.Name = "tabGuestQuestions"
        Me.tabGuestQuestions.Padding = New System.Windows.Forms.Padding(3)
        Me.tabGuestQuestions.Size = New System.Drawing.Size(303, 139)
        Me.tabGuestQuestions.TabIndex = 12
        Me.tabGuestQuestions.Text = "Questions"
        Me.tabGuestQuestions.UseVisualStyleBackColor = True
        '
        'btnProfileEdit
        '
        Me.btnProfileEdit.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.btnProfileEdit.BackColor = System.Drawing.Color.White
        Me.btnProfileEdit.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.btnProfileEdit.Location = New System.Drawing.Point(226, -3)
        Me.btnProfileEdit.Name = "btnProfileEdit"
        Me.btnProfileEdit.Size = New System.Drawing.Size(33, 20)
        Me.btnProfileEdit.TabIndex = 5
        Me.btnProfileEdit.Text = "Edit"
        Me.btnProfileEdit.UseVisualStyleBackColor = False
        '
        'txtProfileName
        '
        Me.txtProfileName.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.txtProfileName.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.txtProfileName.Location = New System.Drawing.Point(43, -2)
        Me.txtProfileName.Name = "txtProfileName"
        Me.txtProfileName.Size = New System.Drawing.Size(92, 20)
        Me.txtProfileName.TabIndex = 1
        Me.txtProfileName.Visible = False
        '
        'btnProfileClone
        '
        Me.btnProfileClone.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.btnProfileClone.BackColor = System.Drawing.Color.White
        Me.btnProfileClone.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.btnProfileClone.Location = New System.Drawing.Point(261, -3)
        Me.btnProfileClone.Name = "btnProfileClone"
        Me.btnProfileClone.Size = New System.Drawing.Size(43, 20)
        Me.btnProfileClone.TabIndex = 6
        Me.btnProfileClone.Text = "Clone"
        Me.btnProfileClone.UseVisualStyleBackColor = False
        '
        'btnProfileDelete
        '
        Me.btnProfileDelete.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.btnProfileDelete.BackColor = System.Drawing.Color.White
        Me.btnProfileDelete.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.btnProfileDelete.Location = New System.Drawing.Point(178, -3)
        Me.btnProfileDelete.Name = "btnProfileDelete"
        Me.btnProfileDelete.Size = New System.Drawing.Size(46, 20)
        Me.btnProfileDelete.TabIndex = 4
        Me.btnProfileDelete.Text = "Delete"
        Me.btnProfileDelete.UseVisualStyleBackColor = False
        '
        'btnProfileNew
        '
        Me.btnProfileNew.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.btnProfileNew.BackColor = System.Drawing.Color.White
        Me.btnProfileNew.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.btnProfileNew.Location = New System.Drawing.Point(140, -3)
        Me.btnProfileNew.Name = "btnProfileNew"
        Me.btnProfileNew.Size = New System.Drawing.Size(36, 20)
        Me.btnProfileNew.TabIndex = 3
        Me.btnProfileNew.Text = "New"
        Me.btnProfileNew.UseVisualStyleBackColor = False
        '
        'Label7
        '
        Me.Label7.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Label7.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.Label7.Location = New System.Drawing.Point(-2, 1)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(41, 14)
        Me.Label7.TabIndex = 0
        Me.Label7.Text = "Profile: "
        '
        'cmbQuestionProfiles
        '
        Me.cmbQuestionProfiles.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.cmbQuestionProfiles.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbQuestionProfiles.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.cmbQuestionProfiles.Location = New System.Drawing.Point(43, -2)
        Me.cmbQuestionProfiles.Name = "cmbQuestionProfiles"
        Me.cmbQuestionProfiles.Size = New System.Drawing.Size(92, 21)
        Me.cmbQuestionProfiles.TabIndex = 2
        '
        'btnUpQuestion
        '
        Me.btnUpQuestion.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.btnUpQuestion.BackColor = System.Drawing.Color.White
        Me.btnUpQuestion.Enabled = False
        Me.btnUpQuestion.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.btnUpQuestion.Location = New System.Drawing.Point(192, 112)
        Me.btnUpQuestion.Name = "btnUpQuestion"
        Me.btnUpQuestion.Size = New System.Drawing.Size(52, 25)
        Me.btnUpQuestion.TabIndex = 10
        Me.btnUpQuestion.Text = "Up"
        Me.btnUpQuestion.UseVisualStyleBackColor = False
        '
        'btnDownQuestion
        '
        Me.btnDownQuestion.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.btnDownQuestion.BackColor = System.Drawing.Color.White
        Me.btnDownQuestion.Enabled = False
        Me.btnDownQuestion.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.btnDownQuestion.Location = New System.Drawing.Point(250, 112)
        Me.btnDownQuestion.Name = "btnDownQuestion"
        Me.btnDownQuestion.Size = New System.Drawing.Size(52, 25)
        Me.btnDownQuestion.TabIndex = 11
        Me.btnDownQuestion.Text = "Down"
        Me.btnDownQuestion.UseVisualStyleBackColor = False
        '
        'btnDeleteQuestion
        '
        Me.btnDeleteQuestion.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.btnDeleteQuestion.BackColor = System.Drawing.Color.White
        Me.btnDeleteQuestion.Enabled = False
        Me.btnDeleteQuestion.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.btnDeleteQuestion.Location = New System.Drawing.Point(116, 112)
        Me.btnDeleteQuestion.Name = "btnDeleteQuestion"
        Me.btnDeleteQuestion.Size = New System.Drawing.Size(52, 25)
        Me.btnDeleteQuestion.TabIndex = 9
        Me.btnDeleteQuestion.Text = "Delete"
        Me.btnDeleteQuestion.UseVisualStyleBackColor = False
        '
        'btnNewQuestion
        '
        Me.btnNewQuestion.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.btnNewQuestion.BackColor = System.Drawing.Color.White
        Me.btnNewQuestion.Enabled = False
        Me.btnNewQuestion.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.btnNewQuestion.Location = New System.Drawing.Point(0, 112)
        Me.btnNewQuestion.Name = "btnNewQuestion"
        Me.btnNewQuestion.Size = New System.Drawing.Size(52, 25)
        Me.btnNewQuestion.TabIndex = 7
        Me.btnNewQuestion.Text = "New"
        Me.btnNewQuestion.UseVisualStyleBackColor = False
        '
        'btnEditQuestion
        '
        Me.btnEditQuestion.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.btnEditQuestion.BackColor = System.Drawing.Color.White
        Me.btnEditQuestion.Enabled = False
        Me.btnEditQuestion.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.btnEditQuestion.Location = New System.Drawing.Point(58, 112)
        Me.btnEditQuestion.Name = "btnEditQuestion"
        Me.btnEditQuestion.Size = New System.Drawing.Size(52, 25)
        Me.btnEditQuestion.TabIndex = 8
        Me.btnEditQuestion.Text = "Edit"
        Me.btnEditQuestion.UseVisualStyleBackColor = False
        '
        'lstGuestQuestions
        '
        Me.lstGuestQuestions.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.lstGuestQuestions.Location = New System.Drawing.Point(-1, 23)
        Me.lstGuestQuestions.MultiSelect = False
        Me.lstGuestQuestions.Name = "lstGuestQuestions"
        Me.lstGuestQuestions.Size = New System.Drawing.Size(303, 84)
        Me.lstGuestQuestions.TabIndex = 4
        Me.lstGuestQuestions.UseCompatibleStateImageBehavior = False
        '
        'tabBadgeAssign
        '
        Me.tabBadgeAssign.Controls.Add(Me.chkGuestRequirePasswordToAssignBadge)
        Me.tabBadgeAssign.Controls.Add(Me.chkGuestAssignBadgeEnabled)
        Me.tabBadgeAssign.Location = New System.Drawing.Point(4, 22)
        Me.tabBadgeAssign.Name = "tabBadgeAssign"
        Me.tabBadgeAssign.Padding = New System.Windows.Forms.Padding(3)
        Me.tabBadgeAssign.Size = New System.Drawing.Size(303, 139)
        Me.tabBadgeAssign.TabIndex = 21
        Me.tabBadgeAssign.Text = "Badge Assign"
        Me.tabBadgeAssign.UseVisualStyleBackColor = True
        '
        'chkGuestRequirePasswordToAssignBadge
        '
        Me.chkGuestRequirePasswordToAssignBadge.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.chkGuestRequirePasswordToAssignBadge.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.chkGuestRequirePasswordToAssignBadge.Location = New System.Drawing.Point(23, 26)
        Me.chkGuestRequirePasswordToAssignBadge.Name = "chkGuestRequirePasswordToAssignBadge"
        Me.chkGuestRequirePasswordToAssignBadge.Size = New System.Drawing.Size(147, 16)
        Me.chkGuestRequirePasswordToAssignBadge.TabIndex = 1
        Me.chkGuestRequirePasswordToAssignBadge.Text = "Require administrative password"
        '
        'chkGuestAssignBadgeEnabled
        '
        Me.chkGuestAssignBadgeEnabled.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.chkGuestAssignBadgeEnabled.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.chkGuestAssignBadgeEnabled.Location = New System.Drawing.Point(5, 4)
        Me.chkGuestAssignBadgeEnabled.Name = "chkGuestAssignBadgeEnabled"
        Me.chkGuestAssignBadgeEnabled.Size = New System.Drawing.Size(226, 16)
        Me.chkGuestAssignBadgeEnabled.TabIndex = 0
        Me.chkGuestAssignBadgeEnabled.Text = "Show Assign Badge button on Sign In screen"
        '
        'tabLabelPrinting
        '
        Me.tabLabelPrinting.BackColor = System.Drawing.Color.White
        Me.tabLabelPrinting.Controls.Add(Me.chkClosePrintPreview)
        Me.tabLabelPrinting.Controls.Add(Me.lblClosePrintPreview)
        Me.tabLabelPrinting.Controls.Add(Me.chkPrintPreview)
        Me.tabLabelPrinting.Controls.Add(Me.lblPrintPreview)
        Me.tabLabelPrinting.Controls.Add(Me.dgvTemplateFields)
        Me.tabLabelPrinting.Controls.Add(Me.btnBrowseTemplate)
        Me.tabLabelPrinting.Controls.Add(Me.PictureBoxTemplate)
        Me.tabLabelPrinting.Controls.Add(Me.txtTemplatePath)
        Me.tabLabelPrinting.Controls.Add(Me.cmbPrinter)
        Me.tabLabelPrinting.Controls.Add(Me.chkEnablePrinting)
        Me.tabLabelPrinting.Controls.Add(Me.lblEnablePrinting)
        Me.tabLabelPrinting.Controls.Add(Me.lblTemplatePath)
        Me.tabLabelPrinting.Location = New System.Drawing.Point(4, 22)
        Me.tabLabelPrinting.Name = "tabLabelPrinting"
        Me.tabLabelPrinting.Padding = New System.Windows.Forms.Padding(3)
        Me.tabLabelPrinting.Size = New System.Drawing.Size(303, 139)
        Me.tabLabelPrinting.TabIndex = 0
        Me.tabLabelPrinting.Text = "Label Printing"
        Me.tabLabelPrinting.UseVisualStyleBackColor = True
        '
        'chkClosePrintPreview
        '
        Me.chkClosePrintPreview.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.chkClosePrintPreview.Location = New System.Drawing.Point(20, 61)
        Me.chkClosePrintPreview.Name = "chkClosePrintPreview"
        Me.chkClosePrintPreview.Size = New System.Drawing.Size(15, 14)
        Me.chkClosePrintPreview.TabIndex = 8
        Me.chkClosePrintPreview.UseVisualStyleBackColor = True
        '
        'lblClosePrintPreview
        '
        Me.lblClosePrintPreview.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.lblClosePrintPreview.Location = New System.Drawing.Point(35, 61)
        Me.lblClosePrintPreview.Name = "lblClosePrintPreview"
        Me.lblClosePrintPreview.Size = New System.Drawing.Size(175, 13)
        Me.lblClosePrintPreview.TabIndex = 9
        Me.lblClosePrintPreview.Text = "Close Print Preview When Print is Pressed"
        Me.lblClosePrintPreview.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'chkPrintPreview
        '
        Me.chkPrintPreview.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.chkPrintPreview.Location = New System.Drawing.Point(20, 45)
        Me.chkPrintPreview.Name = "chkPrintPreview"
        Me.chkPrintPreview.Size = New System.Drawing.Size(15, 14)
        Me.chkPrintPreview.TabIndex = 6
        Me.chkPrintPreview.UseVisualStyleBackColor = True
        '
        'lblPrintPreview
        '
        Me.lblPrintPreview.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.lblPrintPreview.Location = New System.Drawing.Point(35, 45)
        Me.lblPrintPreview.Name = "lblPrintPreview"
        Me.lblPrintPreview.Size = New System.Drawing.Size(115, 13)
        Me.lblPrintPreview.TabIndex = 7
        Me.lblPrintPreview.Text = "Show Print Preview"
        Me.lblPrintPreview.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'dgvTemplateFields
        '
        Me.dgvTemplateFields.AllowUserToAddRows = False
        Me.dgvTemplateFields.AllowUserToDeleteRows = False
        Me.dgvTemplateFields.AllowUserToResizeRows = False
        Me.dgvTemplateFields.Anchor = System.Windows.Forms.AnchorStyles.None
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Tahoma", 8.0!)
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvTemplateFields.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.dgvTemplateFields.ColumnHeadersHeight = 47
        Me.dgvTemplateFields.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvTemplateFields.ColumnIDCaption = Nothing
        Me.dgvTemplateFields.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.ColumnFieldName, Me.ColumnUserField})
        Me.dgvTemplateFields.ColumnSortingList = Nothing
        Me.dgvTemplateFields.CopyDataGridViewCell = CopyDataGridViewCellClass1
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle3.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle3.Font = New System.Drawing.Font("Tahoma", 8.0!)
        DataGridViewCellStyle3.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle3.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle3.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle3.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgvTemplateFields.DefaultCellStyle = DataGridViewCellStyle3
        Me.dgvTemplateFields.GridColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.dgvTemplateFields.Location = New System.Drawing.Point(-1, 77)
        Me.dgvTemplateFields.MultiSelect = False
        Me.dgvTemplateFields.Name = "dgvTemplateFields"
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle4.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle4.Font = New System.Drawing.Font("Tahoma", 8.0!)
        DataGridViewCellStyle4.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle4.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle4.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle4.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvTemplateFields.RowHeadersDefaultCellStyle = DataGridViewCellStyle4
        Me.dgvTemplateFields.RowHeadersVisible = False
        Me.dgvTemplateFields.RowTemplate.Height = 30
        Me.dgvTemplateFields.Size = New System.Drawing.Size(304, 62)
        Me.dgvTemplateFields.TabIndex = 10
        Me.dgvTemplateFields.UseGradientHeaders = False
        '
        'ColumnFieldName
        '
        Me.ColumnFieldName.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.ColumnFieldName.FillWeight = 49.23858!
        Me.ColumnFieldName.HeaderText = "Template Field Name"
        Me.ColumnFieldName.Name = "ColumnFieldName"
        Me.ColumnFieldName.ReadOnly = True
        '
        'ColumnUserField
        '
        Me.ColumnUserField.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.ColumnUserField.FillWeight = 50.76142!
        Me.ColumnUserField.HeaderText = "User Field"
        Me.ColumnUserField.Name = "ColumnUserField"
        '
        'btnBrowseTemplate
        '
        Me.btnBrowseTemplate.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.btnBrowseTemplate.Location = New System.Drawing.Point(183, 23)
        Me.btnBrowseTemplate.Name = "btnBrowseTemplate"
        Me.btnBrowseTemplate.Size = New System.Drawing.Size(27, 20)
        Me.btnBrowseTemplate.TabIndex = 5
        Me.btnBrowseTemplate.Text = "..."
        Me.btnBrowseTemplate.UseVisualStyleBackColor = True
        '
        'PictureBoxTemplate
        '
        Me.PictureBoxTemplate.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.PictureBoxTemplate.BackColor = System.Drawing.SystemColors.AppWorkspace
        Me.PictureBoxTemplate.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PictureBoxTemplate.Location = New System.Drawing.Point(216, 2)
        Me.PictureBoxTemplate.Name = "PictureBoxTemplate"
        Me.PictureBoxTemplate.Size = New System.Drawing.Size(87, 59)
        Me.PictureBoxTemplate.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.PictureBoxTemplate.TabIndex = 10
        Me.PictureBoxTemplate.TabStop = False
        '
        'txtTemplatePath
        '
        Me.txtTemplatePath.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.txtTemplatePath.Location = New System.Drawing.Point(97, 24)
        Me.txtTemplatePath.Name = "txtTemplatePath"
        Me.txtTemplatePath.ReadOnly = True
        Me.txtTemplatePath.Size = New System.Drawing.Size(85, 20)
        Me.txtTemplatePath.TabIndex = 4
        '
        'cmbPrinter
        '
        Me.cmbPrinter.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.cmbPrinter.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbPrinter.FormattingEnabled = True
        Me.cmbPrinter.Location = New System.Drawing.Point(97, 2)
        Me.cmbPrinter.Name = "cmbPrinter"
        Me.cmbPrinter.Size = New System.Drawing.Size(116, 21)
        Me.cmbPrinter.TabIndex = 2
        '
        'chkEnablePrinting
        '
        Me.chkEnablePrinting.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.chkEnablePrinting.Location = New System.Drawing.Point(2, 5)
        Me.chkEnablePrinting.Name = "chkEnablePrinting"
        Me.chkEnablePrinting.Size = New System.Drawing.Size(15, 14)
        Me.chkEnablePrinting.TabIndex = 0
        Me.chkEnablePrinting.UseVisualStyleBackColor = True
        '
        'lblEnablePrinting
        '
        Me.lblEnablePrinting.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.lblEnablePrinting.Location = New System.Drawing.Point(17, 5)
        Me.lblEnablePrinting.Name = "lblEnablePrinting"
        Me.lblEnablePrinting.Size = New System.Drawing.Size(97, 13)
        Me.lblEnablePrinting.TabIndex = 1
        Me.lblEnablePrinting.Text = "Enable Printing"
        Me.lblEnablePrinting.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblTemplatePath
        '
        Me.lblTemplatePath.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.lblTemplatePath.Location = New System.Drawing.Point(17, 27)
        Me.lblTemplatePath.Name = "lblTemplatePath"
        Me.lblTemplatePath.Size = New System.Drawing.Size(97, 13)
        Me.lblTemplatePath.TabIndex = 3
        Me.lblTemplatePath.Text = "Template Path"
        '
        'tabIDScanner
        '
        Me.tabIDScanner.Controls.Add(Me.chk2DOnly)
        Me.tabIDScanner.Location = New System.Drawing.Point(4, 22)
        Me.tabIDScanner.Name = "tabIDScanner"
        Me.tabIDScanner.Size = New System.Drawing.Size(303, 139)
        Me.tabIDScanner.TabIndex = 17
        Me.tabIDScanner.Text = "ID Scanner"
        Me.tabIDScanner.UseVisualStyleBackColor = True
        '
        'chk2DOnly
        '
        Me.chk2DOnly.AutoSize = True
        Me.chk2DOnly.Location = New System.Drawing.Point(4, 5)
        Me.chk2DOnly.Name = "chk2DOnly"
        Me.chk2DOnly.Size = New System.Drawing.Size(139, 17)
        Me.chk2DOnly.TabIndex = 0
        Me.chk2DOnly.Text = "Only allow 2D Barcodes"
        Me.chk2DOnly.UseVisualStyleBackColor = True
        '
        'tabLanguages
        '
        Me.tabLanguages.Controls.Add(Me.chkShowLanguageButton)
        Me.tabLanguages.Controls.Add(Me.cmbSecondLanguage)
        Me.tabLanguages.Controls.Add(Me.Label8)
        Me.tabLanguages.Location = New System.Drawing.Point(4, 22)
        Me.tabLanguages.Name = "tabLanguages"
        Me.tabLanguages.Size = New System.Drawing.Size(303, 139)
        Me.tabLanguages.TabIndex = 18
        Me.tabLanguages.Text = "Languages"
        Me.tabLanguages.UseVisualStyleBackColor = True
        '
        'chkShowLanguageButton
        '
        Me.chkShowLanguageButton.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.chkShowLanguageButton.Location = New System.Drawing.Point(2, 3)
        Me.chkShowLanguageButton.Name = "chkShowLanguageButton"
        Me.chkShowLanguageButton.Size = New System.Drawing.Size(143, 17)
        Me.chkShowLanguageButton.TabIndex = 0
        Me.chkShowLanguageButton.Text = "Show Language Selection Button"
        Me.chkShowLanguageButton.UseVisualStyleBackColor = True
        '
        'cmbSecondLanguage
        '
        Me.cmbSecondLanguage.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.cmbSecondLanguage.FormattingEnabled = True
        Me.cmbSecondLanguage.Location = New System.Drawing.Point(5, 39)
        Me.cmbSecondLanguage.Name = "cmbSecondLanguage"
        Me.cmbSecondLanguage.Size = New System.Drawing.Size(121, 21)
        Me.cmbSecondLanguage.TabIndex = 2
        '
        'Label8
        '
        Me.Label8.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.Label8.Location = New System.Drawing.Point(2, 23)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(112, 13)
        Me.Label8.TabIndex = 1
        Me.Label8.Text = "Secondary Language:"
        '
        'tabSummaryPage
        '
        Me.tabSummaryPage.Controls.Add(Me.btnGuestBrowseForSummaryPage)
        Me.tabSummaryPage.Controls.Add(Me.lblGuestSummaryWebsite)
        Me.tabSummaryPage.Controls.Add(Me.txtGuestSummaryPageLocation)
        Me.tabSummaryPage.Controls.Add(Me.chkGuestSummaryEnabled)
        Me.tabSummaryPage.Location = New System.Drawing.Point(4, 22)
        Me.tabSummaryPage.Name = "tabSummaryPage"
        Me.tabSummaryPage.Padding = New System.Windows.Forms.Padding(3)
        Me.tabSummaryPage.Size = New System.Drawing.Size(303, 139)
        Me.tabSummaryPage.TabIndex = 20
        Me.tabSummaryPage.Text = "Summary Page"
        Me.tabSummaryPage.UseVisualStyleBackColor = True
        '
        'btnGuestBrowseForSummaryPage
        '
        Me.btnGuestBrowseForSummaryPage.Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right
        Me.btnGuestBrowseForSummaryPage.AutoSize = True
        Me.btnGuestBrowseForSummaryPage.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.btnGuestBrowseForSummaryPage.BackColor = System.Drawing.Color.White
        Me.btnGuestBrowseForSummaryPage.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.btnGuestBrowseForSummaryPage.Location = New System.Drawing.Point(147, 24)
        Me.btnGuestBrowseForSummaryPage.Name = "btnGuestBrowseForSummaryPage"
        Me.btnGuestBrowseForSummaryPage.Size = New System.Drawing.Size(115, 23)
        Me.btnGuestBrowseForSummaryPage.TabIndex = 2
        Me.btnGuestBrowseForSummaryPage.Text = "Browse for Local File"
        Me.btnGuestBrowseForSummaryPage.UseVisualStyleBackColor = False
        '
        'lblGuestSummaryWebsite
        '
        Me.lblGuestSummaryWebsite.AutoSize = True
        Me.lblGuestSummaryWebsite.Location = New System.Drawing.Point(36, 24)
        Me.lblGuestSummaryWebsite.Name = "lblGuestSummaryWebsite"
        Me.lblGuestSummaryWebsite.Size = New System.Drawing.Size(124, 13)
        Me.lblGuestSummaryWebsite.TabIndex = 1
        Me.lblGuestSummaryWebsite.Text = "Website or File Location:"
        '
        'txtGuestSummaryPageLocation
        '
        Me.txtGuestSummaryPageLocation.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.txtGuestSummaryPageLocation.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.txtGuestSummaryPageLocation.Location = New System.Drawing.Point(38, 46)
        Me.txtGuestSummaryPageLocation.Name = "txtGuestSummaryPageLocation"
        Me.txtGuestSummaryPageLocation.Size = New System.Drawing.Size(154, 20)
        Me.txtGuestSummaryPageLocation.TabIndex = 3
        '
        'chkGuestSummaryEnabled
        '
        Me.chkGuestSummaryEnabled.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.chkGuestSummaryEnabled.Location = New System.Drawing.Point(7, 8)
        Me.chkGuestSummaryEnabled.Name = "chkGuestSummaryEnabled"
        Me.chkGuestSummaryEnabled.Size = New System.Drawing.Size(290, 19)
        Me.chkGuestSummaryEnabled.TabIndex = 0
        Me.chkGuestSummaryEnabled.Text = "Show Summary Page after Confirmation Page"
        Me.chkGuestSummaryEnabled.UseVisualStyleBackColor = True
        '
        'tabResources
        '
        Me.tabResources.Controls.Add(Me.lblResourceAlertTabError)
        Me.tabResources.Controls.Add(Me.cmbMeetingRoomResource)
        Me.tabResources.Controls.Add(Me.chkMeetingRoomDisplayEnabled)
        Me.tabResources.Controls.Add(Me.lblResourceScheduleDays)
        Me.tabResources.Controls.Add(Me.lblResourceScheduleDaysText)
        Me.tabResources.Controls.Add(Me.txtResourceScheduleDays)
        Me.tabResources.Controls.Add(Me.lblRoomViewRefreshInterval)
        Me.tabResources.Controls.Add(Me.lblRoomViewRefreshIntervalMins)
        Me.tabResources.Controls.Add(Me.txtRoomViewRefreshInterval)
        Me.tabResources.Controls.Add(Me.chkResourceEventEditReqAuth)
        Me.tabResources.Controls.Add(Me.chkResourceReservationReqAuth)
        Me.tabResources.Controls.Add(Me.chkResourceReservationEnabled)
        Me.tabResources.Controls.Add(Me.chkResourceEventEditEnabled)
        Me.tabResources.Location = New System.Drawing.Point(4, 22)
        Me.tabResources.Name = "tabResources"
        Me.tabResources.Size = New System.Drawing.Size(311, 165)
        Me.tabResources.TabIndex = 15
        Me.tabResources.Text = "Resources"
        Me.tabResources.UseVisualStyleBackColor = True
        '
        'lblResourceAlertTabError
        '
        Me.lblResourceAlertTabError.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.lblResourceAlertTabError.ForeColor = System.Drawing.Color.Red
        Me.lblResourceAlertTabError.Location = New System.Drawing.Point(5, 6)
        Me.lblResourceAlertTabError.Name = "lblResourceAlertTabError"
        Me.lblResourceAlertTabError.Size = New System.Drawing.Size(300, 14)
        Me.lblResourceAlertTabError.TabIndex = 39
        Me.lblResourceAlertTabError.Text = "Error message"
        Me.lblResourceAlertTabError.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'cmbMeetingRoomResource
        '
        Me.cmbMeetingRoomResource.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.cmbMeetingRoomResource.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbMeetingRoomResource.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.cmbMeetingRoomResource.Location = New System.Drawing.Point(146, 21)
        Me.cmbMeetingRoomResource.Name = "cmbMeetingRoomResource"
        Me.cmbMeetingRoomResource.Size = New System.Drawing.Size(143, 21)
        Me.cmbMeetingRoomResource.TabIndex = 2
        '
        'chkMeetingRoomDisplayEnabled
        '
        Me.chkMeetingRoomDisplayEnabled.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.chkMeetingRoomDisplayEnabled.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.chkMeetingRoomDisplayEnabled.Location = New System.Drawing.Point(21, 22)
        Me.chkMeetingRoomDisplayEnabled.Name = "chkMeetingRoomDisplayEnabled"
        Me.chkMeetingRoomDisplayEnabled.Size = New System.Drawing.Size(135, 16)
        Me.chkMeetingRoomDisplayEnabled.TabIndex = 1
        Me.chkMeetingRoomDisplayEnabled.Text = "Enable Resources Availability"
        '
        'lblResourceScheduleDays
        '
        Me.lblResourceScheduleDays.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.lblResourceScheduleDays.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.lblResourceScheduleDays.Location = New System.Drawing.Point(20, 144)
        Me.lblResourceScheduleDays.Name = "lblResourceScheduleDays"
        Me.lblResourceScheduleDays.Size = New System.Drawing.Size(94, 18)
        Me.lblResourceScheduleDays.TabIndex = 18
        Me.lblResourceScheduleDays.Text = "Display Resource Schedule for "
        '
        'lblResourceScheduleDaysText
        '
        Me.lblResourceScheduleDaysText.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.lblResourceScheduleDaysText.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.lblResourceScheduleDaysText.Location = New System.Drawing.Point(143, 144)
        Me.lblResourceScheduleDaysText.Name = "lblResourceScheduleDaysText"
        Me.lblResourceScheduleDaysText.Size = New System.Drawing.Size(44, 18)
        Me.lblResourceScheduleDaysText.TabIndex = 20
        Me.lblResourceScheduleDaysText.Text = "days"
        '
        'txtResourceScheduleDays
        '
        Me.txtResourceScheduleDays.AcceptsReturn = True
        Me.txtResourceScheduleDays.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.txtResourceScheduleDays.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.txtResourceScheduleDays.Location = New System.Drawing.Point(116, 142)
        Me.txtResourceScheduleDays.MaxLength = 2
        Me.txtResourceScheduleDays.Name = "txtResourceScheduleDays"
        Me.txtResourceScheduleDays.Size = New System.Drawing.Size(26, 20)
        Me.txtResourceScheduleDays.TabIndex = 8
        Me.txtResourceScheduleDays.Text = "2"
        '
        'lblRoomViewRefreshInterval
        '
        Me.lblRoomViewRefreshInterval.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.lblRoomViewRefreshInterval.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.lblRoomViewRefreshInterval.Location = New System.Drawing.Point(20, 119)
        Me.lblRoomViewRefreshInterval.Name = "lblRoomViewRefreshInterval"
        Me.lblRoomViewRefreshInterval.Size = New System.Drawing.Size(90, 18)
        Me.lblRoomViewRefreshInterval.TabIndex = 15
        Me.lblRoomViewRefreshInterval.Text = "Refresh Interval"
        '
        'lblRoomViewRefreshIntervalMins
        '
        Me.lblRoomViewRefreshIntervalMins.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.lblRoomViewRefreshIntervalMins.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.lblRoomViewRefreshIntervalMins.Location = New System.Drawing.Point(143, 120)
        Me.lblRoomViewRefreshIntervalMins.Name = "lblRoomViewRefreshIntervalMins"
        Me.lblRoomViewRefreshIntervalMins.Size = New System.Drawing.Size(44, 18)
        Me.lblRoomViewRefreshIntervalMins.TabIndex = 17
        Me.lblRoomViewRefreshIntervalMins.Text = "mins"
        '
        'txtRoomViewRefreshInterval
        '
        Me.txtRoomViewRefreshInterval.AcceptsReturn = True
        Me.txtRoomViewRefreshInterval.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.txtRoomViewRefreshInterval.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.txtRoomViewRefreshInterval.Location = New System.Drawing.Point(116, 118)
        Me.txtRoomViewRefreshInterval.MaxLength = 2
        Me.txtRoomViewRefreshInterval.Name = "txtRoomViewRefreshInterval"
        Me.txtRoomViewRefreshInterval.Size = New System.Drawing.Size(26, 20)
        Me.txtRoomViewRefreshInterval.TabIndex = 7
        Me.txtRoomViewRefreshInterval.Text = "5"
        '
        'chkResourceEventEditReqAuth
        '
        Me.chkResourceEventEditReqAuth.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.chkResourceEventEditReqAuth.Enabled = False
        Me.chkResourceEventEditReqAuth.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.chkResourceEventEditReqAuth.Location = New System.Drawing.Point(40, 99)
        Me.chkResourceEventEditReqAuth.Name = "chkResourceEventEditReqAuth"
        Me.chkResourceEventEditReqAuth.Size = New System.Drawing.Size(147, 16)
        Me.chkResourceEventEditReqAuth.TabIndex = 6
        Me.chkResourceEventEditReqAuth.Text = "Require Authentication"
        '
        'chkResourceReservationReqAuth
        '
        Me.chkResourceReservationReqAuth.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.chkResourceReservationReqAuth.Enabled = False
        Me.chkResourceReservationReqAuth.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.chkResourceReservationReqAuth.Location = New System.Drawing.Point(40, 62)
        Me.chkResourceReservationReqAuth.Name = "chkResourceReservationReqAuth"
        Me.chkResourceReservationReqAuth.Size = New System.Drawing.Size(147, 16)
        Me.chkResourceReservationReqAuth.TabIndex = 4
        Me.chkResourceReservationReqAuth.Text = "Require Authentication"
        '
        'chkResourceReservationEnabled
        '
        Me.chkResourceReservationEnabled.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.chkResourceReservationEnabled.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.chkResourceReservationEnabled.Location = New System.Drawing.Point(21, 44)
        Me.chkResourceReservationEnabled.Name = "chkResourceReservationEnabled"
        Me.chkResourceReservationEnabled.Size = New System.Drawing.Size(121, 16)
        Me.chkResourceReservationEnabled.TabIndex = 3
        Me.chkResourceReservationEnabled.Text = "Allow Reservation"
        '
        'chkResourceEventEditEnabled
        '
        Me.chkResourceEventEditEnabled.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.chkResourceEventEditEnabled.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.chkResourceEventEditEnabled.Location = New System.Drawing.Point(21, 80)
        Me.chkResourceEventEditEnabled.Name = "chkResourceEventEditEnabled"
        Me.chkResourceEventEditEnabled.Size = New System.Drawing.Size(179, 16)
        Me.chkResourceEventEditEnabled.TabIndex = 5
        Me.chkResourceEventEditEnabled.Text = "Allow Reservation Changes"
        '
        'TabCustomTexts
        '
        Me.TabCustomTexts.Controls.Add(Me.TabControlCustomTexts)
        Me.TabCustomTexts.Location = New System.Drawing.Point(4, 22)
        Me.TabCustomTexts.Name = "TabCustomTexts"
        Me.TabCustomTexts.Size = New System.Drawing.Size(311, 165)
        Me.TabCustomTexts.TabIndex = 10
        Me.TabCustomTexts.Text = "Customizations"
        Me.TabCustomTexts.UseVisualStyleBackColor = True
        '
        'TabControlCustomTexts
        '
        Me.TabControlCustomTexts.Controls.Add(Me.TabPageGeneral)
        Me.TabControlCustomTexts.Controls.Add(Me.TabPageLabels)
        Me.TabControlCustomTexts.Controls.Add(Me.TabPageButtons)
        Me.TabControlCustomTexts.Controls.Add(Me.TabPageTextBoxes)
        Me.TabControlCustomTexts.Controls.Add(Me.TabPageControls)
        Me.TabControlCustomTexts.Controls.Add(Me.TabPagePrompts)
        Me.TabControlCustomTexts.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TabControlCustomTexts.Location = New System.Drawing.Point(0, 0)
        Me.TabControlCustomTexts.Name = "TabControlCustomTexts"
        Me.TabControlCustomTexts.SelectedIndex = 0
        Me.TabControlCustomTexts.Size = New System.Drawing.Size(311, 165)
        Me.TabControlCustomTexts.TabIndex = 0
        '
        'TabPageGeneral
        '
        Me.TabPageGeneral.Controls.Add(Me.Label4)
        Me.TabPageGeneral.Controls.Add(Me.cmbLocaleList)
        Me.TabPageGeneral.Controls.Add(Me.dgvBackgrounds)
        Me.TabPageGeneral.Controls.Add(Me.Panel6)
        Me.TabPageGeneral.Location = New System.Drawing.Point(4, 22)
        Me.TabPageGeneral.Name = "TabPageGeneral"
        Me.TabPageGeneral.Size = New System.Drawing.Size(303, 139)
        Me.TabPageGeneral.TabIndex = 3
        Me.TabPageGeneral.Text = "General"
        Me.TabPageGeneral.UseVisualStyleBackColor = True
        '
        'Label4
        '
        Me.Label4.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Label4.Location = New System.Drawing.Point(4, 119)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(73, 23)
        Me.Label4.TabIndex = 1
        Me.Label4.Text = "Localization: "
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'cmbLocaleList
        '
        Me.cmbLocaleList.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.cmbLocaleList.FormattingEnabled = True
        Me.cmbLocaleList.Location = New System.Drawing.Point(83, 116)
        Me.cmbLocaleList.Name = "cmbLocaleList"
        Me.cmbLocaleList.Size = New System.Drawing.Size(105, 21)
        Me.cmbLocaleList.TabIndex = 2
        '
        'dgvBackgrounds
        '
        Me.dgvBackgrounds.AllowUserToAddRows = False
        Me.dgvBackgrounds.AllowUserToDeleteRows = False
        Me.dgvBackgrounds.AllowUserToOrderColumns = True
        Me.dgvBackgrounds.AllowUserToResizeRows = False
        Me.dgvBackgrounds.BackgroundColor = System.Drawing.Color.White
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvBackgrounds.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle2
        Me.dgvBackgrounds.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        DataGridViewCellStyle5.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle5.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle5.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle5.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle5.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle5.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle5.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgvBackgrounds.DefaultCellStyle = DataGridViewCellStyle5
        Me.dgvBackgrounds.Dock = System.Windows.Forms.DockStyle.Top
        Me.dgvBackgrounds.Location = New System.Drawing.Point(0, 25)
        Me.dgvBackgrounds.MultiSelect = False
        Me.dgvBackgrounds.Name = "dgvBackgrounds"
        DataGridViewCellStyle6.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle6.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle6.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle6.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle6.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle6.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle6.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvBackgrounds.RowHeadersDefaultCellStyle = DataGridViewCellStyle6
        Me.dgvBackgrounds.RowHeadersVisible = False
        Me.dgvBackgrounds.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvBackgrounds.Size = New System.Drawing.Size(303, 100)
        Me.dgvBackgrounds.TabIndex = 1
        '
        'Panel6
        '
        Me.Panel6.Controls.Add(Me.btnResetBackground)
        Me.Panel6.Controls.Add(Me.btnApplyBackground)
        Me.Panel6.Controls.Add(Me.txtSearchBackgrounds)
        Me.Panel6.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel6.Location = New System.Drawing.Point(0, 0)
        Me.Panel6.Name = "Panel6"
        Me.Panel6.Size = New System.Drawing.Size(303, 25)
        Me.Panel6.TabIndex = 0
        '
        'btnResetBackground
        '
        Me.btnResetBackground.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnResetBackground.BackColor = System.Drawing.Color.White
        Me.btnResetBackground.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.btnResetBackground.Location = New System.Drawing.Point(87, 3)
        Me.btnResetBackground.Name = "btnResetBackground"
        Me.btnResetBackground.Size = New System.Drawing.Size(106, 19)
        Me.btnResetBackground.TabIndex = 1
        Me.btnResetBackground.Text = "Apply Default Background"
        Me.btnResetBackground.UseVisualStyleBackColor = False
        '
        'btnApplyBackground
        '
        Me.btnApplyBackground.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnApplyBackground.BackColor = System.Drawing.Color.White
        Me.btnApplyBackground.Enabled = False
        Me.btnApplyBackground.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.btnApplyBackground.Location = New System.Drawing.Point(194, 3)
        Me.btnApplyBackground.Name = "btnApplyBackground"
        Me.btnApplyBackground.Size = New System.Drawing.Size(106, 19)
        Me.btnApplyBackground.TabIndex = 2
        Me.btnApplyBackground.Text = "Apply Selected Setting To All "
        Me.btnApplyBackground.UseVisualStyleBackColor = False
        '
        'txtSearchBackgrounds
        '
        Me.txtSearchBackgrounds.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.txtSearchBackgrounds.Location = New System.Drawing.Point(3, 5)
        Me.txtSearchBackgrounds.Name = "txtSearchBackgrounds"
        Me.txtSearchBackgrounds.Size = New System.Drawing.Size(81, 20)
        Me.txtSearchBackgrounds.TabIndex = 0
        Me.txtSearchBackgrounds.Text = "Search Backgrounds"
        '
        'TabPageLabels
        '
        Me.TabPageLabels.Controls.Add(Me.dgvLabels)
        Me.TabPageLabels.Controls.Add(Me.PanelFilterLabels)
        Me.TabPageLabels.Location = New System.Drawing.Point(4, 22)
        Me.TabPageLabels.Name = "TabPageLabels"
        Me.TabPageLabels.Size = New System.Drawing.Size(303, 139)
        Me.TabPageLabels.TabIndex = 0
        Me.TabPageLabels.Text = "Labels"
        Me.TabPageLabels.UseVisualStyleBackColor = True
        '
        'dgvLabels
        '
        Me.dgvLabels.AllowUserToAddRows = False
        Me.dgvLabels.AllowUserToDeleteRows = False
        Me.dgvLabels.AllowUserToOrderColumns = True
        Me.dgvLabels.AllowUserToResizeRows = False
        Me.dgvLabels.BackgroundColor = System.Drawing.Color.White

    End Sub
End Class
