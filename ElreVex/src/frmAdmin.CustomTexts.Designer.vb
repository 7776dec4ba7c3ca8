Partial Public Class frmAdmin
    Inherits frmBase

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart6()
        ' 
        'lblAutoCredSettings
        ' 
        Me.lblAutoCredSettings.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAutoCredSettings.Location = New System.Drawing.Point(17, 7)
        Me.lblAutoCredSettings.Name = "lblAutoCredSettings"
        Me.lblAutoCredSettings.Size = New System.Drawing.Size(213, 13)
        Me.lblAutoCredSettings.TabIndex = 42
        Me.lblAutoCredSettings.Text = "Enable Auto Credential Management"

        ' 
        'chkTempScannerDebug
        ' 
        Me.chkTempScannerDebug.AutoSize = True
        Me.chkTempScannerDebug.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.chkTempScannerDebug.BackColor = System.Drawing.Color.FromArgb(CInt(CByte(255)), CInt(CByte(255)), CInt(CByte(255)))
        Me.chkTempScannerDebug.Checked = False
        Me.chkTempScannerDebug.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkTempScannerDebug.Location = New System.Drawing.Point(17, 110)
        Me.chkTempScannerDebug.Margin = New System.Windows.Forms.Padding(0)
        Me.chkTempScannerDebug.MaximumSize = New System.Drawing.Size(260, 24)
        Me.chkTempScannerDebug.MinimumSize = New System.Drawing.Size(96, 12)
        Me.chkTempScannerDebug.Name = "chkTempScannerDebug"
        Me.chkTempScannerDebug.Size = New System.Drawing.Size(260, 15)
        Me.chkTempScannerDebug.TabIndex = 40
        Me.chkTempScannerDebug.Text = "Enable temperature scanner debugging"

        ' 
        'txtCustomSoundPath
        ' 
        Me.txtCustomSoundPath.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtCustomSoundPath.Enabled = False
        Me.txtCustomSoundPath.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCustomSoundPath.Location = New System.Drawing.Point(52, 86)
        Me.txtCustomSoundPath.MaxLength = 250
        Me.txtCustomSoundPath.Name = "txtCustomSoundPath"
        Me.txtCustomSoundPath.Size = New System.Drawing.Size(200, 20)
        Me.txtCustomSoundPath.TabIndex = 38

        ' 
        'chkPlaySoundOnFailedSignIn
        ' 
        Me.chkPlaySoundOnFailedSignIn.AutoSize = True
        Me.chkPlaySoundOnFailedSignIn.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.chkPlaySoundOnFailedSignIn.BackColor = System.Drawing.Color.FromArgb(CInt(CByte(255)), CInt(CByte(255)), CInt(CByte(255)))
        Me.chkPlaySoundOnFailedSignIn.Checked = False
        Me.chkPlaySoundOnFailedSignIn.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkPlaySoundOnFailedSignIn.Location = New System.Drawing.Point(17, 69)
        Me.chkPlaySoundOnFailedSignIn.Margin = New System.Windows.Forms.Padding(0)
        Me.chkPlaySoundOnFailedSignIn.MaximumSize = New System.Drawing.Size(225, 24)
        Me.chkPlaySoundOnFailedSignIn.MinimumSize = New System.Drawing.Size(96, 12)
        Me.chkPlaySoundOnFailedSignIn.Name = "chkPlaySoundOnFailedSignIn"
        Me.chkPlaySoundOnFailedSignIn.Size = New System.Drawing.Size(225, 15)
        Me.chkPlaySoundOnFailedSignIn.TabIndex = 39
        Me.chkPlaySoundOnFailedSignIn.Text = "Play Alert Sound on failed Sign In"

        ' 
        'chkAutoCredentialManagement
        ' 
        Me.chkAutoCredentialManagement.AutoSize = True
        Me.chkAutoCredentialManagement.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.chkAutoCredentialManagement.BackColor = System.Drawing.Color.FromArgb(CInt(CByte(255)), CInt(CByte(255)), CInt(CByte(255)))
        Me.chkAutoCredentialManagement.Checked = False
        Me.chkAutoCredentialManagement.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkAutoCredentialManagement.Location = New System.Drawing.Point(39, 21)
        Me.chkAutoCredentialManagement.Margin = New System.Windows.Forms.Padding(0)
        Me.chkAutoCredentialManagement.MaximumSize = New System.Drawing.Size(200, 24)
        Me.chkAutoCredentialManagement.MinimumSize = New System.Drawing.Size(96, 12)
        Me.chkAutoCredentialManagement.Name = "chkAutoCredentialManagement"
        Me.chkAutoCredentialManagement.Size = New System.Drawing.Size(110, 15)
        Me.chkAutoCredentialManagement.TabIndex = 35
        Me.chkAutoCredentialManagement.Text = "For Visitors"
        ' 
        'lblCustomSoundPath
        ' 
        Me.lblCustomSoundPath.AutoSize = True
        Me.lblCustomSoundPath.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCustomSoundPath.Location = New System.Drawing.Point(-3, 86)
        Me.lblCustomSoundPath.MaximumSize = New System.Drawing.Size(56, 15)
        Me.lblCustomSoundPath.MinimumSize = New System.Drawing.Size(56, 15)
        Me.lblCustomSoundPath.Name = "lblCustomSoundPath"
        Me.lblCustomSoundPath.Size = New System.Drawing.Size(56, 15)
        Me.lblCustomSoundPath.TabIndex = 41
        Me.lblCustomSoundPath.Text = "File Path"
        Me.lblCustomSoundPath.TextAlign = System.Drawing.ContentAlignment.TopRight
        ' 
        'btnSetSound
        ' 
        Me.btnSetSound.BackColor = System.Drawing.Color.FromArgb(CInt(CByte(8)), CInt(CByte(65)), CInt(CByte(120)))
        Me.btnSetSound.Enabled = False
        Me.btnSetSound.FlatAppearance.BorderSize = 0
        Me.btnSetSound.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnSetSound.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnSetSound.ForeColor = System.Drawing.Color.FromArgb(CInt(CByte(255)), CInt(CByte(255)), CInt(CByte(255)))
        Me.btnSetSound.Location = New System.Drawing.Point(258, 85)
        Me.btnSetSound.Name = "btnSetSound"
        Me.btnSetSound.Size = New System.Drawing.Size(65, 15)
        Me.btnSetSound.TabIndex = 36
        Me.btnSetSound.Text = "Browse .wav Sound"
        Me.btnSetSound.UseVisualStyleBackColor = False
        ' 
        'btnDefaultSound
        ' 
        Me.btnDefaultSound.BackColor = System.Drawing.Color.FromArgb(CInt(CByte(8)), CInt(CByte(65)), CInt(CByte(120)))
        Me.btnDefaultSound.Enabled = False
        Me.btnDefaultSound.FlatAppearance.BorderSize = 0
        Me.btnDefaultSound.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnDefaultSound.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnDefaultSound.ForeColor = System.Drawing.Color.FromArgb(CInt(CByte(255)), CInt(CByte(255)), CInt(CByte(255)))
        Me.btnDefaultSound.Location = New System.Drawing.Point(330, 85)
        Me.btnDefaultSound.MaximumSize = New System.Drawing.Size(65, 15)
        Me.btnDefaultSound.MinimumSize = New System.Drawing.Size(65, 15)
        Me.btnDefaultSound.Name = "btnDefaultSound"
        Me.btnDefaultSound.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.btnDefaultSound.Size = New System.Drawing.Size(65, 15)
        Me.btnDefaultSound.TabIndex = 37
        Me.btnDefaultSound.Text = "Use Default Sound"
        Me.btnDefaultSound.UseVisualStyleBackColor = False
        ' 
        'TabCustomTexts
        ' 
        Me.TabCustomTexts.BackColor = System.Drawing.Color.White
        Me.TabCustomTexts.Controls.Add(Me.TabControlCustomTexts)
        Me.TabCustomTexts.Location = New System.Drawing.Point(4, 21)
        Me.TabCustomTexts.Name = "TabCustomTexts"
        Me.TabCustomTexts.Size = New System.Drawing.Size(192, 75)
        Me.TabCustomTexts.TabIndex = 4
        Me.TabCustomTexts.Text = "Customizations"
        ' 
        'TabControlCustomTexts
        ' 
        Me.TabControlCustomTexts.Controls.Add(Me.TabPageGeneral)
        Me.TabControlCustomTexts.Controls.Add(Me.TabPageLabels)
        Me.TabControlCustomTexts.Controls.Add(Me.TabPageButtons)
        Me.TabControlCustomTexts.Controls.Add(Me.TabPageTextBoxes)
        Me.TabControlCustomTexts.Controls.Add(Me.TabPageControls)
        Me.TabControlCustomTexts.Controls.Add(Me.TabPagePrompts)
        Me.TabControlCustomTexts.Location = New System.Drawing.Point(6, 6)
        Me.TabControlCustomTexts.Name = "TabControlCustomTexts"
        Me.TabControlCustomTexts.Padding = New System.Drawing.Point(0, 0)
        Me.TabControlCustomTexts.SelectedIndex = 0
        Me.TabControlCustomTexts.Size = New System.Drawing.Size(433, 202)
        Me.TabControlCustomTexts.TabIndex = 0
        ' 
        'TabPageGeneral
        ' 
        Me.TabPageGeneral.Controls.Add(Me.cmbLocaleList)
        Me.TabPageGeneral.Controls.Add(Me.numTextBoxSize)
        Me.TabPageGeneral.Controls.Add(Me.lblBoxSize)
        Me.TabPageGeneral.Controls.Add(Me.lblLocalization)
        Me.TabPageGeneral.Controls.Add(Me.dgvBackgrounds)
        Me.TabPageGeneral.Controls.Add(Me.Panel6)
        Me.TabPageGeneral.Location = New System.Drawing.Point(4, 21)
        Me.TabPageGeneral.Name = "TabPageGeneral"
        Me.TabPageGeneral.Size = New System.Drawing.Size(425, 177)
        Me.TabPageGeneral.TabIndex = 3
        Me.TabPageGeneral.Text = "General"
        ' 
        'cmbLocaleList
        ' 
        Me.cmbLocaleList.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.cmbLocaleList.FormattingEnabled = True
        Me.cmbLocaleList.Location = New System.Drawing.Point(81, 166)
        Me.cmbLocaleList.Name = "cmbLocaleList"
        Me.cmbLocaleList.Size = New System.Drawing.Size(120, 20)
        Me.cmbLocaleList.TabIndex = 2
        ' 
        'numTextBoxSize
        ' 
        Me.numTextBoxSize.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.numTextBoxSize.Location = New System.Drawing.Point(276, 166)
        Me.numTextBoxSize.Name = "numTextBoxSize"
        Me.numTextBoxSize.Size = New System.Drawing.Size(39, 18)
        Me.numTextBoxSize.TabIndex = 4
        ' 
        'lblBoxSize
        ' 
        Me.lblBoxSize.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.lblBoxSize.Location = New System.Drawing.Point(200, 167)
        Me.lblBoxSize.Name = "lblBoxSize"
        Me.lblBoxSize.Size = New System.Drawing.Size(73, 22)
        Me.lblBoxSize.TabIndex = 3
        Me.lblBoxSize.Text = "Text Box Size"
        ' 
        'lblLocalization
        ' 
        Me.lblLocalization.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.lblLocalization.Location = New System.Drawing.Point(5, 168)
        Me.lblLocalization.Name = "lblLocalization"
        Me.lblLocalization.Size = New System.Drawing.Size(73, 22)
        Me.lblLocalization.TabIndex = 1
        Me.lblLocalization.Text = "Localization "
        Me.lblLocalization.TextAlign = System.Drawing.ContentAlignment.TopRight
        ' 
        'dgvBackgrounds
        ' 
        Me.dgvBackgrounds.AllowUserToAddRows = False
        Me.dgvBackgrounds.AllowUserToDeleteRows = False
        Me.dgvBackgrounds.AllowUserToOrderColumns = True
        Me.dgvBackgrounds.AllowUserToResizeRows = False
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        DataGridViewCellStyle1.BackColor = System.Drawing.Color.White
        Me.dgvBackgrounds.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle1
        Me.dgvBackgrounds.BackgroundColor = System.Drawing.Color.White
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.BackColor = System.Drawing.Color.FromArgb(CInt(CByte(8)), CInt(CByte(65)), CInt(CByte(120)))
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.Color.White
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.True
        Me.dgvBackgrounds.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle2
        Me.dgvBackgrounds.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvBackgrounds.EnableHeadersVisualStyles = False
        Me.dgvBackgrounds.Location = New System.Drawing.Point(5, 31)
        Me.dgvBackgrounds.MultiSelect = False
        Me.dgvBackgrounds.Name = "dgvBackgrounds"
        Me.dgvBackgrounds.RowHeadersVisible = False
        Me.dgvBackgrounds.RowHeadersWidth = 82
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        DataGridViewCellStyle3.BackColor = System.Drawing.Color.FromArgb(CInt(CByte(247)), CInt(CByte(249)), CInt(CByte(252)))
        Me.dgvBackgrounds.RowsDefaultCellStyle = DataGridViewCellStyle3
        Me.dgvBackgrounds.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvBackgrounds.Size = New System.Drawing.Size(416, 136)
        Me.dgvBackgrounds.TabIndex = 1
        ' 
        'Panel6
        ' 
        Me.Panel6.Controls.Add(Me.btnApplyBackground)
        Me.Panel6.Controls.Add(Me.btnResetBackground)
        Me.Panel6.Controls.Add(Me.txtSearchBackgrounds)
        Me.Panel6.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel6.Location = New System.Drawing.Point(0, 0)
        Me.Panel6.Name = "Panel6"
        Me.Panel6.Size = New System.Drawing.Size(425, 25)
        Me.Panel6.TabIndex = 0
        ' 
        'btnApplyBackground
        ' 
        Me.btnApplyBackground.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnApplyBackground.BackColor = System.Drawing.Color.FromArgb(CInt(CByte(21)), CInt(CByte(154)), CInt(CByte(237)))
        Me.btnApplyBackground.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CInt(CByte(0)), CInt(CByte(255)), CInt(CByte(255)), CInt(CByte(255)))
        Me.btnApplyBackground.FlatAppearance.BorderSize = 0
        Me.btnApplyBackground.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnApplyBackground.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnApplyBackground.ForeColor = System.Drawing.Color.White
        Me.btnApplyBackground.Location = New System.Drawing.Point(312, 6)
        Me.btnApplyBackground.Name = "btnApplyBackground"
        Me.btnApplyBackground.Size = New System.Drawing.Size(106, 20)
        Me.btnApplyBackground.TabIndex = 2
        Me.btnApplyBackground.Text = "Apply Selected Setting To All "
        Me.btnApplyBackground.UseVisualStyleBackColor = False
        ' 
        'btnResetBackground
        ' 
        Me.btnResetBackground.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnResetBackground.BackColor = System.Drawing.Color.FromArgb(CInt(CByte(8)), CInt(CByte(65)), CInt(CByte(120)))
        Me.btnResetBackground.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CInt(CByte(0)), CInt(CByte(255)), CInt(CByte(255)), CInt(CByte(255)))
        Me.btnResetBackground.FlatAppearance.BorderSize = 0
        Me.btnResetBackground.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnResetBackground.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnResetBackground.ForeColor = System.Drawing.Color.White
        Me.btnResetBackground.Location = New System.Drawing.Point(200, 6)
        Me.btnResetBackground.Name = "btnResetBackground"
        Me.btnResetBackground.Size = New System.Drawing.Size(106, 20)
        Me.btnResetBackground.TabIndex = 1
        Me.btnResetBackground.Text = "Apply Default Background"
        Me.btnResetBackground.UseVisualStyleBackColor = False
        ' 
        'txtSearchBackgrounds
        ' 
        Me.txtSearchBackgrounds.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.txtSearchBackgrounds.BackColor = System.Drawing.Color.FromArgb(CInt(CByte(247)), CInt(CByte(249)), CInt(CByte(252)))
        Me.txtSearchBackgrounds.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtSearchBackgrounds.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtSearchBackgrounds.Location = New System.Drawing.Point(5, 6)
        Me.txtSearchBackgrounds.Name = "txtSearchBackgrounds"
        Me.txtSearchBackgrounds.Size = New System.Drawing.Size(81, 18)
        Me.txtSearchBackgrounds.TabIndex = 0
        Me.txtSearchBackgrounds.Text = "Search Backgrounds"

        ' 
        'TabPageLabels
        ' 
        Me.TabPageLabels.Controls.Add(Me.dgvLabels)
        Me.TabPageLabels.Controls.Add(Me.PanelFilterLabels)
        Me.TabPageLabels.Location = New System.Drawing.Point(4, 22)
        Me.TabPageLabels.Name = "TabPageLabels"
        Me.TabPageLabels.Size = New System.Drawing.Size(425, 176)
        Me.TabPageLabels.TabIndex = 0
        Me.TabPageLabels.Text = "Labels"
        ' 
        'dgvLabels
        ' 
        Me.dgvLabels.AllowUserToAddRows = False
        Me.dgvLabels.AllowUserToDeleteRows = False
        Me.dgvLabels.AllowUserToOrderColumns = True
        Me.dgvLabels.AllowUserToResizeRows = False
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        DataGridViewCellStyle4.BackColor = System.Drawing.Color.White
        Me.dgvLabels.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle4
        Me.dgvLabels.BackgroundColor = System.Drawing.Color.White
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        DataGridViewCellStyle5.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle5.BackColor = System.Drawing.Color.FromArgb(CInt(CByte(8)), CInt(CByte(65)), CInt(CByte(120)))
        DataGridViewCellStyle5.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle5.ForeColor = System.Drawing.Color.White
        DataGridViewCellStyle5.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle5.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle5.WrapMode = System.Windows.Forms.DataGridViewTriState.True
        Me.dgvLabels.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle5
        Me.dgvLabels.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvLabels.EnableHeadersVisualStyles = False
        Me.dgvLabels.Location = New System.Drawing.Point(5, 31)
        Me.dgvLabels.MultiSelect = False
        Me.dgvLabels.Name = "dgvLabels"
        Me.dgvLabels.RowHeadersVisible = False
        Me.dgvLabels.RowHeadersWidth = 82
        Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        DataGridViewCellStyle6.BackColor = System.Drawing.Color.FromArgb(CInt(CByte(247)), CInt(CByte(249)), CInt(CByte(252)))
        Me.dgvLabels.RowsDefaultCellStyle = DataGridViewCellStyle6
        Me.dgvLabels.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvLabels.Size = New System.Drawing.Size(416, 155)
        Me.dgvLabels.TabIndex = 1
        ' 
        'PanelFilterLabels
        ' 
        Me.PanelFilterLabels.Controls.Add(Me.btnResetStyleLabels)
        Me.PanelFilterLabels.Controls.Add(Me.btnApplyStyleLabels)
        Me.PanelFilterLabels.Controls.Add(Me.txtSearchLabels)
        Me.PanelFilterLabels.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelFilterLabels.Location = New System.Drawing.Point(0, 0)
        Me.PanelFilterLabels.Name = "PanelFilterLabels"
        Me.PanelFilterLabels.Size = New System.Drawing.Size(425, 25)
        Me.PanelFilterLabels.TabIndex = 0
        ' 
        'btnResetStyleLabels
        ' 
        Me.btnResetStyleLabels.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnResetStyleLabels.BackColor = System.Drawing.Color.FromArgb(CInt(CByte(8)), CInt(CByte(65)), CInt(CByte(120)))
        Me.btnResetStyleLabels.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CInt(CByte(0)), CInt(CByte(255)), CInt(CByte(255)), CInt(CByte(255)))
        Me.btnResetStyleLabels.FlatAppearance.BorderSize = 0
        Me.btnResetStyleLabels.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnResetStyleLabels.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnResetStyleLabels.ForeColor = System.Drawing.Color.White
        Me.btnResetStyleLabels.Location = New System.Drawing.Point(200, 6)
        Me.btnResetStyleLabels.Name = "btnResetStyleLabels"
        Me.btnResetStyleLabels.Size = New System.Drawing.Size(106, 20)
        Me.btnResetStyleLabels.TabIndex = 3
        Me.btnResetStyleLabels.Text = "Apply Default Style"
        Me.btnResetStyleLabels.UseVisualStyleBackColor = False
        ' 
        'btnApplyStyleLabels
        ' 
        Me.btnApplyStyleLabels.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnApplyStyleLabels.BackColor = System.Drawing.Color.FromArgb(CInt(CByte(21)), CInt(CByte(154)), CInt(CByte(237)))
        Me.btnApplyStyleLabels.Enabled = False
        Me.btnApplyStyleLabels.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CInt(CByte(0)), CInt(CByte(255)), CInt(CByte(255)), CInt(CByte(255)))
        Me.btnApplyStyleLabels.FlatAppearance.BorderSize = 0
        Me.btnApplyStyleLabels.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnApplyStyleLabels.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnApplyStyleLabels.ForeColor = System.Drawing.Color.White
        Me.btnApplyStyleLabels.Location = New System.Drawing.Point(312, 6)
        Me.btnApplyStyleLabels.Name = "btnApplyStyleLabels"
        Me.btnApplyStyleLabels.Size = New System.Drawing.Size(106, 20)
        Me.btnApplyStyleLabels.TabIndex = 2
        Me.btnApplyStyleLabels.Text = "Apply Selected Setting To All "
        Me.btnApplyStyleLabels.UseVisualStyleBackColor = False
        ' 
        'txtSearchLabels
        ' 
        Me.txtSearchLabels.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.txtSearchLabels.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtSearchLabels.Location = New System.Drawing.Point(5, 6)
        Me.txtSearchLabels.Name = "txtSearchLabels"
        Me.txtSearchLabels.Size = New System.Drawing.Size(81, 18)
        Me.txtSearchLabels.TabIndex = 0
        Me.txtSearchLabels.Text = "Search Labels"
        ' 
        'TabPageButtons
        ' 
        Me.TabPageButtons.Controls.Add(Me.dgvButtons)
        Me.TabPageButtons.Controls.Add(Me.PanelFilterButtons)
        Me.TabPageButtons.Location = New System.Drawing.Point(4, 22)
        Me.TabPageButtons.Name = "TabPageButtons"
        Me.TabPageButtons.Size = New System.Drawing.Size(425, 176)
        Me.TabPageButtons.TabIndex = 1
        Me.TabPageButtons.Text = "Buttons"
        ' 
        'dgvButtons
        ' 
        Me.dgvButtons.AllowUserToAddRows = False
        Me.dgvButtons.AllowUserToDeleteRows = False
        Me.dgvButtons.AllowUserToOrderColumns = True
        Me.dgvButtons.AllowUserToResizeRows = False
        Dim DataGridViewCellStyle7 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        DataGridViewCellStyle7.BackColor = System.Drawing.Color.White
        Me.dgvButtons.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle7
        Me.dgvButtons.BackgroundColor = System.Drawing.Color.White
        Dim DataGridViewCellStyle8 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        DataGridViewCellStyle8.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle8.BackColor = System.Drawing.Color.FromArgb(CInt(CByte(8)), CInt(CByte(65)), CInt(CByte(120)))
        DataGridViewCellStyle8.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle8.ForeColor = System.Drawing.Color.White
        DataGridViewCellStyle8.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle8.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle8.WrapMode = System.Windows.Forms.DataGridViewTriState.True
        Me.dgvButtons.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle8
        Me.dgvButtons.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvButtons.EnableHeadersVisualStyles = False
        Me.dgvButtons.Location = New System.Drawing.Point(5, 31)
        Me.dgvButtons.MultiSelect = False
        Me.dgvButtons.Name = "dgvButtons"
        Me.dgvButtons.RowHeadersVisible = False
        Me.dgvButtons.RowHeadersWidth = 82
        Dim DataGridViewCellStyle9 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        DataGridViewCellStyle9.BackColor = System.Drawing.Color.FromArgb(CInt(CByte(247)), CInt(CByte(249)), CInt(CByte(252)))
        Me.dgvButtons.RowsDefaultCellStyle = DataGridViewCellStyle9
        Me.dgvButtons.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvButtons.Size = New System.Drawing.Size(416, 155)
        Me.dgvButtons.TabIndex = 3
        ' 
        'PanelFilterButtons
        ' 
        Me.PanelFilterButtons.Controls.Add(Me.btnResetStyleButtons)
        Me.PanelFilterButtons.Controls.Add(Me.btnApplyStyleButtons)
        Me.PanelFilterButtons.Controls.Add(Me.txtSearchButtons)
        Me.PanelFilterButtons.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelFilterButtons.Location = New System.Drawing.Point(0, 0)
        Me.PanelFilterButtons.Name = "PanelFilterButtons"
        Me.PanelFilterButtons.Size = New System.Drawing.Size(425, 25)
        Me.PanelFilterButtons.TabIndex = 2
        ' 
        'btnResetStyleButtons
        ' 
        Me.btnResetStyleButtons.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnResetStyleButtons.BackColor = System.Drawing.Color.FromArgb(CInt(CByte(8)), CInt(CByte(65)), CInt(CByte(120)))
        Me.btnResetStyleButtons.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CInt(CByte(0)), CInt(CByte(255)), CInt(CByte(255)), CInt(CByte(255)))
        Me.btnResetStyleButtons.FlatAppearance.BorderSize = 0
        Me.btnResetStyleButtons.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnResetStyleButtons.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnResetStyleButtons.ForeColor = System.Drawing.Color.White
        Me.btnResetStyleButtons.Location = New System.Drawing.Point(200, 6)
        Me.btnResetStyleButtons.Name = "btnResetStyleButtons"
        Me.btnResetStyleButtons.Size = New System.Drawing.Size(106, 20)
        Me.btnResetStyleButtons.TabIndex = 6
        Me.btnResetStyleButtons.Text = "Apply Default Style"
        Me.btnResetStyleButtons.UseVisualStyleBackColor = False
        ' 
        'btnApplyStyleButtons
        ' 
        Me.btnApplyStyleButtons.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnApplyStyleButtons.BackColor = System.Drawing.Color.FromArgb(CInt(CByte(21)), CInt(CByte(154)), CInt(CByte(237)))
        Me.btnApplyStyleButtons.Enabled = False
        Me.btnApplyStyleButtons.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CInt(CByte(0)), CInt(CByte(255)), CInt(CByte(255)), CInt(CByte(255)))
        Me.btnApplyStyleButtons.FlatAppearance.BorderSize = 0
        Me.btnApplyStyleButtons.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnApplyStyleButtons.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnApplyStyleButtons.ForeColor = System.Drawing.Color.White
        Me.btnApplyStyleButtons.Location = New System.Drawing.Point(312, 6)
        Me.btnApplyStyleButtons.Name = "btnApplyStyleButtons"
        Me.btnApplyStyleButtons.Size = New System.Drawing.Size(106, 19)
        Me.btnApplyStyleButtons.TabIndex = 5
        Me.btnApplyStyleButtons.Text = "Apply Selected Setting To All "
        Me.btnApplyStyleButtons.UseVisualStyleBackColor = False
        ' 
        'txtSearchButtons
        ' 
        Me.txtSearchButtons.AcceptsReturn = True
        Me.txtSearchButtons.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.txtSearchButtons.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtSearchButtons.Location = New System.Drawing.Point(5, 6)
        Me.txtSearchButtons.Name = "txtSearchButtons"
        Me.txtSearchButtons.Size = New System.Drawing.Size(81, 18)
        Me.txtSearchButtons.TabIndex = 4
        Me.txtSearchButtons.Text = "Search Buttons"
        ' 
        'TabPageTextBoxes
        ' 
        Me.TabPageTextBoxes.Controls.Add(Me.dgvTextBoxes)
        Me.TabPageTextBoxes.Controls.Add(Me.Panel3)
        Me.TabPageTextBoxes.Location = New System.Drawing.Point(4, 22)
        Me.TabPageTextBoxes.Name = "TabPageTextBoxes"
        Me.TabPageTextBoxes.Size = New System.Drawing.Size(425, 176)
        Me.TabPageTextBoxes.TabIndex = 4
        Me.TabPageTextBoxes.Text = "Text Boxes"
        ' 
        'dgvTextBoxes
        ' 
        Me.dgvTextBoxes.AllowUserToAddRows = False
        Me.dgvTextBoxes.AllowUserToDeleteRows = False
        Me.dgvTextBoxes.AllowUserToOrderColumns = True
        Me.dgvTextBoxes.AllowUserToResizeRows = False
        Dim DataGridViewCellStyle10 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        DataGridViewCellStyle10.BackColor = System.Drawing.Color.White
        Me.dgvTextBoxes.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle10
        Me.dgvTextBoxes.BackgroundColor = System.Drawing.Color.White
        Dim DataGridViewCellStyle11 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        DataGridViewCellStyle11.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle11.BackColor = System.Drawing.Color.FromArgb(CInt(CByte(8)), CInt(CByte(65)), CInt(CByte(120)))
        DataGridViewCellStyle11.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle11.ForeColor = System.Drawing.Color.White
        DataGridViewCellStyle11.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle11.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle11.WrapMode = System.Windows.Forms.DataGridViewTriState.True
        Me.dgvTextBoxes.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle11
        Me.dgvTextBoxes.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvTextBoxes.EnableHeadersVisualStyles = False
        Me.dgvTextBoxes.Location = New System.Drawing.Point(5, 31)
        Me.dgvTextBoxes.MultiSelect = False
        Me.dgvTextBoxes.Name = "dgvTextBoxes"
        Me.dgvTextBoxes.RowHeadersVisible = False
        Me.dgvTextBoxes.RowHeadersWidth = 82
        Dim DataGridViewCellStyle12 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        DataGridViewCellStyle12.BackColor = System.Drawing.Color.FromArgb(CInt(CByte(247)), CInt(CByte(249)), CInt(CByte(252)))
        Me.dgvTextBoxes.RowsDefaultCellStyle = DataGridViewCellStyle12
        Me.dgvTextBoxes.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvTextBoxes.Size = New System.Drawing.Size(416, 155)
        Me.dgvTextBoxes.TabIndex = 5
        ' 
        'Panel3
        ' 
        Me.Panel3.Controls.Add(Me.txtSearchTextBoxes)
        Me.Panel3.Controls.Add(Me.btnResetStyleTextBoxes)
        Me.Panel3.Controls.Add(Me.btnApplyStyleTextBoxes)
        Me.Panel3.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel3.Location = New System.Drawing.Point(0, 0)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(425, 25)
        Me.Panel3.TabIndex = 4
        ' 
        'txtSearchTextBoxes
        ' 
        Me.txtSearchTextBoxes.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.txtSearchTextBoxes.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtSearchTextBoxes.Location = New System.Drawing.Point(5, 6)
        Me.txtSearchTextBoxes.Name = "txtSearchTextBoxes"
        Me.txtSearchTextBoxes.Size = New System.Drawing.Size(81, 18)
        Me.txtSearchTextBoxes.TabIndex = 7
        Me.txtSearchTextBoxes.Text = "Search TextBoxes"
        ' 
        'btnResetStyleTextBoxes
        ' 
        Me.btnResetStyleTextBoxes.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnResetStyleTextBoxes.BackColor = System.Drawing.Color.FromArgb(CInt(CByte(8)), CInt(CByte(65)), CInt(CByte(120)))
        Me.btnResetStyleTextBoxes.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CInt(CByte(0)), CInt(CByte(255)), CInt(CByte(255)), CInt(CByte(255)))
        Me.btnResetStyleTextBoxes.FlatAppearance.BorderSize = 0
        Me.btnResetStyleTextBoxes.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnResetStyleTextBoxes.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnResetStyleTextBoxes.ForeColor = System.Drawing.Color.White
        Me.btnResetStyleTextBoxes.Location = New System.Drawing.Point(200, 6)
        Me.btnResetStyleTextBoxes.Name = "btnResetStyleTextBoxes"
        Me.btnResetStyleTextBoxes.Size = New System.Drawing.Size(106, 20)
        Me.btnResetStyleTextBoxes.TabIndex = 6
        Me.btnResetStyleTextBoxes.Text = "Apply Default Style"
        Me.btnResetStyleTextBoxes.UseVisualStyleBackColor = False
        ' 
        'btnApplyStyleTextBoxes
        ' 
        Me.btnApplyStyleTextBoxes.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnApplyStyleTextBoxes.BackColor = System.Drawing.Color.FromArgb(CInt(CByte(21)), CInt(CByte(154)), CInt(CByte(237)))
        Me.btnApplyStyleTextBoxes.Enabled = False
        Me.btnApplyStyleTextBoxes.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CInt(CByte(0)), CInt(CByte(255)), CInt(CByte(255)), CInt(CByte(255)))
        Me.btnApplyStyleTextBoxes.FlatAppearance.BorderSize = 0
        Me.btnApplyStyleTextBoxes.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnApplyStyleTextBoxes.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnApplyStyleTextBoxes.ForeColor = System.Drawing.Color.White
        Me.btnApplyStyleTextBoxes.Location = New System.Drawing.Point(312, 6)
        Me.btnApplyStyleTextBoxes.Name = "btnApplyStyleTextBoxes"
        Me.btnApplyStyleTextBoxes.Size = New System.Drawing.Size(106, 19)
        Me.btnApplyStyleTextBoxes.TabIndex = 5
        Me.btnApplyStyleTextBoxes.Text = "Apply Selected Setting To All "
        Me.btnApplyStyleTextBoxes.UseVisualStyleBackColor = False
        ' 
        'TabPageControls
        ' 
        Me.TabPageControls.Controls.Add(Me.dgvCustomControls)
        Me.TabPageControls.Controls.Add(Me.Panel4)
        Me.TabPageControls.Location = New System.Drawing.Point(4, 22)
        Me.TabPageControls.Name = "TabPageControls"
        Me.TabPageControls.Size = New System.Drawing.Size(425, 176)
        Me.TabPageControls.TabIndex = 5
        Me.TabPageControls.Text = "Controls"
        ' 
        'dgvCustomControls
        ' 
        Me.dgvCustomControls.AllowUserToAddRows = False
        Me.dgvCustomControls.AllowUserToDeleteRows = False
        Me.dgvCustomControls.AllowUserToOrderColumns = True
        Me.dgvCustomControls.AllowUserToResizeRows = False
        Dim DataGridViewCellStyle13 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        DataGridViewCellStyle13.BackColor = System.Drawing.Color.White
        Me.dgvCustomControls.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle13
        Me.dgvCustomControls.BackgroundColor = System.Drawing.Color.White
        Dim DataGridViewCellStyle14 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        DataGridViewCellStyle14.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle14.BackColor = System.Drawing.Color.FromArgb(CInt(CByte(8)), CInt(CByte(65)), CInt(CByte(120)))
        DataGridViewCellStyle14.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle14.ForeColor = System.Drawing.Color.White
        DataGridViewCellStyle14.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle14.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle14.WrapMode = System.Windows.Forms.DataGridViewTriState.True
        Me.dgvCustomControls.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle14
        Me.dgvCustomControls.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvCustomControls.EnableHeadersVisualStyles = False
        Me.dgvCustomControls.Location = New System.Drawing.Point(5, 31)
        Me.dgvCustomControls.MultiSelect = False
        Me.dgvCustomControls.Name = "dgvCustomControls"
        Me.dgvCustomControls.RowHeadersVisible = False
        Me.dgvCustomControls.RowHeadersWidth = 82
        Dim DataGridViewCellStyle15 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        DataGridViewCellStyle15.BackColor = System.Drawing.Color.FromArgb(CInt(CByte(247)), CInt(CByte(249)), CInt(CByte(252)))
        Me.dgvCustomControls.RowsDefaultCellStyle = DataGridViewCellStyle15
        Me.dgvCustomControls.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvCustomControls.Size = New System.Drawing.Size(416, 155)
        Me.dgvCustomControls.TabIndex = 1
        ' 
        'Panel4
        ' 
        Me.Panel4.Controls.Add(Me.txtSearchCustomControls)
        Me.Panel4.Controls.Add(Me.btnResetStyleCustomControls)
        Me.Panel4.Controls.Add(Me.btnApplyStyleCustomControls)
        Me.Panel4.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel4.Location = New System.Drawing.Point(0, 0)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(425, 25)
        Me.Panel4.TabIndex = 0
        ' 
        'txtSearchCustomControls
        ' 
        Me.txtSearchCustomControls.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.txtSearchCustomControls.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtSearchCustomControls.Location = New System.Drawing.Point(5, 6)
        Me.txtSearchCustomControls.Name = "txtSearchCustomControls"
        Me.txtSearchCustomControls.Size = New System.Drawing.Size(81, 18)
        Me.txtSearchCustomControls.TabIndex = 0
        Me.txtSearchCustomControls.Text = "Search Controls"
        ' 
        'btnResetStyleCustomControls
        ' 
        Me.btnResetStyleCustomControls.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnResetStyleCustomControls.BackColor = System.Drawing.Color.FromArgb(CInt(CByte(8)), CInt(CByte(65)), CInt(CByte(120)))
        Me.btnResetStyleCustomControls.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CInt(CByte(0)), CInt(CByte(255)), CInt(CByte(255)), CInt(CByte(255)))
        Me.btnResetStyleCustomControls.FlatAppearance.BorderSize = 0
        Me.btnResetStyleCustomControls.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnResetStyleCustomControls.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnResetStyleCustomControls.ForeColor = System.Drawing.Color.White
        Me.btnResetStyleCustomControls.Location = New System.Drawing.Point(200, 6)
        Me.btnResetStyleCustomControls.Name = "btnResetStyleCustomControls"
        Me.btnResetStyleCustomControls.Size = New System.Drawing.Size(106, 20)
        Me.btnResetStyleCustomControls.TabIndex = 1
        Me.btnResetStyleCustomControls.Text = "Apply Default Style"
        Me.btnResetStyleCustomControls.UseVisualStyleBackColor = False
        ' 
        'btnApplyStyleCustomControls
        ' 
        Me.btnApplyStyleCustomControls.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnApplyStyleCustomControls.BackColor = System.Drawing.Color.FromArgb(CInt(CByte(21)), CInt(CByte(154)), CInt(CByte(237)))
        Me.btnApplyStyleCustomControls.Enabled = False
        Me.btnApplyStyleCustomControls.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CInt(CByte(0)), CInt(CByte(255)), CInt(CByte(255)), CInt(CByte(255)))
        Me.btnApplyStyleCustomControls.FlatAppearance.BorderSize = 0
        Me.btnApplyStyleCustomControls.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnApplyStyleCustomControls.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnApplyStyleCustomControls.ForeColor = System.Drawing.Color.White
        Me.btnApplyStyleCustomControls.Location = New System.Drawing.Point(312, 6)
        Me.btnApplyStyleCustomControls.Name = "btnApplyStyleCustomControls"
        Me.btnApplyStyleCustomControls.Size = New System.Drawing.Size(106, 20)
        Me.btnApplyStyleCustomControls.TabIndex = 2
        Me.btnApplyStyleCustomControls.Text = "Apply Selected Setting To All "
        Me.btnApplyStyleCustomControls.UseVisualStyleBackColor = False
        ' 
        'TabPagePrompts
        ' 
        Me.TabPagePrompts.Controls.Add(Me.dgvPopups)
        Me.TabPagePrompts.Controls.Add(Me.Panel5)
        Me.TabPagePrompts.Location = New System.Drawing.Point(4, 22)
        Me.TabPagePrompts.Name = "TabPagePrompts"
        Me.TabPagePrompts.Size = New System.Drawing.Size(425, 176)
        Me.TabPagePrompts.TabIndex = 2
        Me.TabPagePrompts.Text = "Popups"
        ' 
        'dgvPopups
        ' 
        Me.dgvPopups.AllowUserToAddRows = False
        Me.dgvPopups.AllowUserToDeleteRows = False
        Me.dgvPopups.AllowUserToOrderColumns = True
        Me.dgvPopups.AllowUserToResizeRows = False
        Dim DataGridViewCellStyle16 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        DataGridViewCellStyle16.BackColor = System.Drawing.Color.White
        Me.dgvPopups.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle16
        Me.dgvPopups.BackgroundColor = System.Drawing.Color.White
        Dim DataGridViewCellStyle17 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        DataGridViewCellStyle17.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle17.BackColor = System.Drawing.Color.FromArgb(CInt(CByte(8)), CInt(CByte(65)), CInt(CByte(120)))
        DataGridViewCellStyle17.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle17.ForeColor = System.Drawing.Color.White
        DataGridViewCellStyle17.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle17.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle17.WrapMode = System.Windows.Forms.DataGridViewTriState.True
        Me.dgvPopups.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle17
        Me.dgvPopups.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvPopups.EnableHeadersVisualStyles = False
        Me.dgvPopups.Location = New System.Drawing.Point(5, 31)
        Me.dgvPopups.MultiSelect = False
        Me.dgvPopups.Name = "dgvPopups"
        Me.dgvPopups.RowHeadersVisible = False
        Me.dgvPopups.RowHeadersWidth = 82
        Dim DataGridViewCellStyle18 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        DataGridViewCellStyle18.BackColor = System.Drawing.Color.FromArgb(CInt(CByte(247)), CInt(CByte(249)), CInt(CByte(252)))
        Me.dgvPopups.RowsDefaultCellStyle = DataGridViewCellStyle18
        Me.dgvPopups.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvPopups.Size = New System.Drawing.Size(416, 155)
        Me.dgvPopups.TabIndex = 1
        ' 
        'Panel5
        ' 
        Me.Panel5.Controls.Add(Me.txtSearchPopups)
        Me.Panel5.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel5.Location = New System.Drawing.Point(0, 0)
        Me.Panel5.Name = "Panel5"
        Me.Panel5.Size = New System.Drawing.Size(425, 25)
        Me.Panel5.TabIndex = 0
        ' 
        'txtSearchPopups
        ' 
        Me.txtSearchPopups.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.txtSearchPopups.Location = New System.Drawing.Point(5, 6)
        Me.txtSearchPopups.Name = "txtSearchPopups"
        Me.txtSearchPopups.Size = New System.Drawing.Size(81, 18)
        Me.txtSearchPopups.TabIndex = 0
        Me.txtSearchPopups.Text = "Search Popups"
        ' 
        'tabComms
        ' 
        Me.tabComms.AutoScroll = True
        Me.tabComms.BackColor = System.Drawing.Color.White
        Me.tabComms.Controls.Add(Me.chkSendComToMuster)
        Me.tabComms.Controls.Add(Me.cmdAssignCard)
        Me.tabComms.Controls.Add(Me.lblMessageDelaySec)
        Me.tabComms.Controls.Add(Me.PanelCommC)
        Me.tabComms.Controls.Add(Me.PanelCommA)
        Me.tabComms.Controls.Add(Me.PanelCommD)
        Me.tabComms.Controls.Add(Me.nudQuickMessageDelay)
        Me.tabComms.Controls.Add(Me.lblMessageDelay)
        Me.tabComms.Controls.Add(Me.chkQuickSignInOut)
        Me.tabComms.Controls.Add(Me.chkAssAuthToUnrecognizedCard)
        Me.tabComms.Controls.Add(Me.PanelCommB)
        Me.tabComms.Controls.Add(Me.chkSerialStripLeadingDigit)
        Me.tabComms.Controls.Add(Me.chkReaderDebugMode)
        Me.tabComms.Controls.Add(Me.chkClearBadge)
        Me.tabComms.Location = New System.Drawing.Point(4, 21)
        Me.tabComms.Name = "tabComms"
        Me.tabComms.Size = New System.Drawing.Size(442, 200)
        Me.tabComms.TabIndex = 5
        Me.tabComms.Text = "Comms"
        ' 
        'chkSendComToMuster
        ' 
        Me.chkSendComToMuster.AutoSize = True
        Me.chkSendComToMuster.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.chkSendComToMuster.BackColor = System.Drawing.Color.FromArgb(CInt(CByte(255)), CInt(CByte(255)), CInt(CByte(255)))
        Me.chkSendComToMuster.Checked = False
        Me.chkSendComToMuster.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkSendComToMuster.Location = New System.Drawing.Point(27, 156)
        Me.chkSendComToMuster.Margin = New System.Windows.Forms.Padding(0)
        Me.chkSendComToMuster.MaximumSize = New System.Drawing.Size(200, 24)
        Me.chkSendComToMuster.MinimumSize = New System.Drawing.Size(96, 12)
        Me.chkSendComToMuster.Name = "chkSendComToMuster"
        Me.chkSendComToMuster.Size = New System.Drawing.Size(200, 15)
        Me.chkSendComToMuster.TabIndex = 11
        Me.chkSendComToMuster.Text = "Send COM Data to Mustering"
        ' 
        'cmdAssignCard
        ' 
        Me.cmdAssignCard.BackColor = System.Drawing.Color.FromArgb(CInt(CByte(8)), CInt(CByte(65)), CInt(CByte(120)))
        Me.cmdAssignCard.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CInt(CByte(0)), CInt(CByte(255)), CInt(CByte(255)), CInt(CByte(255)))
        Me.cmdAssignCard.FlatAppearance.BorderSize = 0
        Me.cmdAssignCard.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdAssignCard.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdAssignCard.ForeColor = System.Drawing.Color.White
        Me.cmdAssignCard.Location = New System.Drawing.Point(112, 176)
        Me.cmdAssignCard.Name = "cmdAssignCard"
        Me.cmdAssignCard.Size = New System.Drawing.Size(76, 20)
        Me.cmdAssignCard.TabIndex = 4
        Me.cmdAssignCard.Text = "Assign Badge"
        Me.cmdAssignCard.UseVisualStyleBackColor = False
        ' 
        'lblMessageDelaySec
        ' 
        Me.lblMessageDelaySec.AutoSize = True
        Me.lblMessageDelaySec.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMessageDelaySec.Location = New System.Drawing.Point(322, 176)
        Me.lblMessageDelaySec.Name = "lblMessageDelaySec"
        Me.lblMessageDelaySec.Size = New System.Drawing.Size(27, 13)
        Me.lblMessageDelaySec.TabIndex = 10
        Me.lblMessageDelaySec.Text = "sec"
        ' 
        'PanelCommC
        ' 
        Me.PanelCommC.BackColor = System.Drawing.Color.White
        Me.PanelCommC.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PanelCommC.Controls.Add(Me.cboPorts3)
        Me.PanelCommC.Controls.Add(Me.lblCommC)
        Me.PanelCommC.Controls.Add(Me.optCom3HIDModule)
        Me.PanelCommC.Controls.Add(Me.optCom3PCProx)
        Me.PanelCommC.Controls.Add(Me.optCom3MagneticStrip)
        Me.PanelCommC.Controls.Add(Me.optCom3None)
        Me.PanelCommC.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.PanelCommC.Location = New System.Drawing.Point(216, 19)
        Me.PanelCommC.Name = "PanelCommC"
        Me.PanelCommC.Size = New System.Drawing.Size(96, 90)
        Me.PanelCommC.TabIndex = 7
        ' 
        'cboPorts3
        ' 
        Me.cboPorts3.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.cboPorts3.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboPorts3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboPorts3.FormattingEnabled = True
        Me.cboPorts3.Location = New System.Drawing.Point(3, 15)
        Me.cboPorts3.Name = "cboPorts3"
        Me.cboPorts3.Size = New System.Drawing.Size(90, 21)
        Me.cboPorts3.TabIndex = 0
        ' 
        'lblCommC
        ' 
        Me.lblCommC.AutoSize = True
        Me.lblCommC.Location = New System.Drawing.Point(3, 4)
        Me.lblCommC.Name = "lblCommC"
        Me.lblCommC.Size = New System.Drawing.Size(46, 13)
        Me.lblCommC.TabIndex = 6
        Me.lblCommC.Text = "COM C"
        ' 
        'optCom3HIDModule
        ' 
        Me.optCom3HIDModule.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.optCom3HIDModule.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optCom3HIDModule.Location = New System.Drawing.Point(3, 69)
        Me.optCom3HIDModule.Name = "optCom3HIDModule"
        Me.optCom3HIDModule.Size = New System.Drawing.Size(73, 18)
        Me.optCom3HIDModule.TabIndex = 5
        Me.optCom3HIDModule.Text = "HID Module"
        ' 
        'optCom3PCProx
        ' 
        Me.optCom3PCProx.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.optCom3PCProx.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optCom3PCProx.Location = New System.Drawing.Point(3, 54)
        Me.optCom3PCProx.Name = "optCom3PCProx"
        Me.optCom3PCProx.Size = New System.Drawing.Size(73, 18)
        Me.optCom3PCProx.TabIndex = 4
        Me.optCom3PCProx.Text = "PCProx/Barcode/ID"
        ' 
        'optCom3MagneticStrip
        ' 
        Me.optCom3MagneticStrip.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.optCom3MagneticStrip.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optCom3MagneticStrip.Location = New System.Drawing.Point(3, 39)
        Me.optCom3MagneticStrip.Name = "optCom3MagneticStrip"
        Me.optCom3MagneticStrip.Size = New System.Drawing.Size(73, 18)
        Me.optCom3MagneticStrip.TabIndex = 2
        Me.optCom3MagneticStrip.Text = "Magnetic Strip"
        ' 
        'optCom3None
        ' 
        Me.optCom3None.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.optCom3None.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optCom3None.Location = New System.Drawing.Point(3, 24)
        Me.optCom3None.Name = "optCom3None"
        Me.optCom3None.Size = New System.Drawing.Size(73, 18)
        Me.optCom3None.TabIndex = 1
        Me.optCom3None.Text = "None"
        ' 
        'PanelCommA
        ' 
        Me.PanelCommA.BackColor = System.Drawing.Color.White
        Me.PanelCommA.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PanelCommA.Controls.Add(Me.cboPorts1)
        Me.PanelCommA.Controls.Add(Me.lblCommA)
        Me.PanelCommA.Controls.Add(Me.optCom1HIDModule)
        Me.PanelCommA.Controls.Add(Me.optCom1PCProx)
        Me.PanelCommA.Controls.Add(Me.optCom1MagneticStrip)
        Me.PanelCommA.Controls.Add(Me.optCom1None)
        Me.PanelCommA.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.PanelCommA.Location = New System.Drawing.Point(8, 19)
        Me.PanelCommA.Name = "PanelCommA"
        Me.PanelCommA.Size = New System.Drawing.Size(96, 90)
        Me.PanelCommA.TabIndex = 8
        ' 
        'cboPorts1
        ' 
        Me.cboPorts1.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.cboPorts1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboPorts1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboPorts1.FormattingEnabled = True
        Me.cboPorts1.Location = New System.Drawing.Point(3, 15)
        Me.cboPorts1.Name = "cboPorts1"
        Me.cboPorts1.Size = New System.Drawing.Size(90, 21)
        Me.cboPorts1.TabIndex = 0
        ' 
        'lblCommA
        ' 
        Me.lblCommA.AutoSize = True
        Me.lblCommA.Location = New System.Drawing.Point(3, 4)
        Me.lblCommA.Name = "lblCommA"
        Me.lblCommA.Size = New System.Drawing.Size(46, 13)
        Me.lblCommA.TabIndex = 6
        Me.lblCommA.Text = "COM A"
        ' 
        'optCom1HIDModule
        ' 
        Me.optCom1HIDModule.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.optCom1HIDModule.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optCom1HIDModule.Location = New System.Drawing.Point(3, 69)
        Me.optCom1HIDModule.Name = "optCom1HIDModule"
        Me.optCom1HIDModule.Size = New System.Drawing.Size(73, 18)
        Me.optCom1HIDModule.TabIndex = 5
        Me.optCom1HIDModule.Text = "HID Module"
        ' 
        'optCom1PCProx
        ' 
        Me.optCom1PCProx.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.optCom1PCProx.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optCom1PCProx.Location = New System.Drawing.Point(3, 54)
        Me.optCom1PCProx.Name = "optCom1PCProx"
        Me.optCom1PCProx.Size = New System.Drawing.Size(73, 18)
        Me.optCom1PCProx.TabIndex = 4
        Me.optCom1PCProx.Text = "PCProx/Barcode/ID"

    End Sub

End Class
