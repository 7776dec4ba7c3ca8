Partial Class frmAdmin
    Inherits ElreVex.frmBase

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart10()
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.chkScreenLockingUnlockSeqCtrl.MinimumSize = New System.Drawing.Size(96, 12)
        Me.chkScreenLockingUnlockSeqCtrl.Name = "chkScreenLockingUnlockSeqCtrl"
        Me.chkScreenLockingUnlockSeqCtrl.Size = New System.Drawing.Size(96, 15)
        Me.chkScreenLockingUnlockSeqCtrl.TabIndex = 4
        Me.chkScreenLockingUnlockSeqCtrl.Text = "Ctrl"
        '
        'txtScreenLockingTimeout
        '
        Me.txtScreenLockingTimeout.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtScreenLockingTimeout.Location = New System.Drawing.Point(148, 114)
        Me.txtScreenLockingTimeout.MaxLength = 4
        Me.txtScreenLockingTimeout.Name = "txtScreenLockingTimeout"
        Me.txtScreenLockingTimeout.Size = New System.Drawing.Size(30, 20)
        Me.txtScreenLockingTimeout.TabIndex = 9
        Me.txtScreenLockingTimeout.Text = "300"
        '
        'chkScreenLockingUponUnlockScreenUseAuthUserForAuditTrail
        '
        Me.chkScreenLockingUponUnlockScreenUseAuthUserForAuditTrail.AutoSize = True
        Me.chkScreenLockingUponUnlockScreenUseAuthUserForAuditTrail.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.chkScreenLockingUponUnlockScreenUseAuthUserForAuditTrail.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.chkScreenLockingUponUnlockScreenUseAuthUserForAuditTrail.Checked = False
        Me.chkScreenLockingUponUnlockScreenUseAuthUserForAuditTrail.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkScreenLockingUponUnlockScreenUseAuthUserForAuditTrail.Location = New System.Drawing.Point(87, 65)
        Me.chkScreenLockingUponUnlockScreenUseAuthUserForAuditTrail.Margin = New System.Windows.Forms.Padding(0)
        Me.chkScreenLockingUponUnlockScreenUseAuthUserForAuditTrail.MaximumSize = New System.Drawing.Size(360, 24)
        Me.chkScreenLockingUponUnlockScreenUseAuthUserForAuditTrail.MinimumSize = New System.Drawing.Size(96, 12)
        Me.chkScreenLockingUponUnlockScreenUseAuthUserForAuditTrail.Name = "chkScreenLockingUponUnlockScreenUseAuthUserForAuditTrail"
        Me.chkScreenLockingUponUnlockScreenUseAuthUserForAuditTrail.Size = New System.Drawing.Size(318, 15)
        Me.chkScreenLockingUponUnlockScreenUseAuthUserForAuditTrail.TabIndex = 2
        Me.chkScreenLockingUponUnlockScreenUseAuthUserForAuditTrail.Text = "On unlock use authenticating user for audit trail"
        '
        'chkScreenLockingShowOnStartup
        '
        Me.chkScreenLockingShowOnStartup.AutoSize = True
        Me.chkScreenLockingShowOnStartup.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.chkScreenLockingShowOnStartup.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.chkScreenLockingShowOnStartup.Checked = False
        Me.chkScreenLockingShowOnStartup.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkScreenLockingShowOnStartup.Location = New System.Drawing.Point(87, 49)
        Me.chkScreenLockingShowOnStartup.Margin = New System.Windows.Forms.Padding(0)
        Me.chkScreenLockingShowOnStartup.MaximumSize = New System.Drawing.Size(200, 24)
        Me.chkScreenLockingShowOnStartup.MinimumSize = New System.Drawing.Size(96, 12)
        Me.chkScreenLockingShowOnStartup.Name = "chkScreenLockingShowOnStartup"
        Me.chkScreenLockingShowOnStartup.Size = New System.Drawing.Size(193, 15)
        Me.chkScreenLockingShowOnStartup.TabIndex = 1
        Me.chkScreenLockingShowOnStartup.Text = "Lock the Kiosk on startup"
        '
        'lblScreenLockingUnlockSeq
        '
        Me.lblScreenLockingUnlockSeq.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblScreenLockingUnlockSeq.Location = New System.Drawing.Point(23, 81)
        Me.lblScreenLockingUnlockSeq.Name = "lblScreenLockingUnlockSeq"
        Me.lblScreenLockingUnlockSeq.Size = New System.Drawing.Size(123, 15)
        Me.lblScreenLockingUnlockSeq.TabIndex = 3
        Me.lblScreenLockingUnlockSeq.Text = "Key sequence to lock Kiosk"
        Me.lblScreenLockingUnlockSeq.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblScreenLockingTimeoutSec
        '
        Me.lblScreenLockingTimeoutSec.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblScreenLockingTimeoutSec.Location = New System.Drawing.Point(180, 114)
        Me.lblScreenLockingTimeoutSec.Name = "lblScreenLockingTimeoutSec"
        Me.lblScreenLockingTimeoutSec.Size = New System.Drawing.Size(43, 15)
        Me.lblScreenLockingTimeoutSec.TabIndex = 10
        Me.lblScreenLockingTimeoutSec.Text = "sec"
        '
        'lblScreenLockingTimeout
        '
        Me.lblScreenLockingTimeout.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblScreenLockingTimeout.Location = New System.Drawing.Point(20, 114)
        Me.lblScreenLockingTimeout.MaximumSize = New System.Drawing.Size(126, 15)
        Me.lblScreenLockingTimeout.MinimumSize = New System.Drawing.Size(126, 15)
        Me.lblScreenLockingTimeout.Name = "lblScreenLockingTimeout"
        Me.lblScreenLockingTimeout.Size = New System.Drawing.Size(126, 15)
        Me.lblScreenLockingTimeout.TabIndex = 8
        Me.lblScreenLockingTimeout.Text = "Timeout to show Lock Screen"
        Me.lblScreenLockingTimeout.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'chkScreenLockingEnabled
        '
        Me.chkScreenLockingEnabled.AutoSize = True
        Me.chkScreenLockingEnabled.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.chkScreenLockingEnabled.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.chkScreenLockingEnabled.Checked = False
        Me.chkScreenLockingEnabled.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkScreenLockingEnabled.Location = New System.Drawing.Point(66, 33)
        Me.chkScreenLockingEnabled.Margin = New System.Windows.Forms.Padding(0)
        Me.chkScreenLockingEnabled.MaximumSize = New System.Drawing.Size(200, 24)
        Me.chkScreenLockingEnabled.MinimumSize = New System.Drawing.Size(96, 12)
        Me.chkScreenLockingEnabled.Name = "chkScreenLockingEnabled"
        Me.chkScreenLockingEnabled.Size = New System.Drawing.Size(173, 15)
        Me.chkScreenLockingEnabled.TabIndex = 0
        Me.chkScreenLockingEnabled.Text = "Enable screen locking"
        '
        'tabAutoUpdate
        '
        Me.tabAutoUpdate.Controls.Add(Me.lblBetween)
        Me.tabAutoUpdate.Controls.Add(Me.dtpIdleWindowStart)
        Me.tabAutoUpdate.Controls.Add(Me.dtpIdleWindowEnd)
        Me.tabAutoUpdate.Controls.Add(Me.lblUpdateWindow)
        Me.tabAutoUpdate.Controls.Add(Me.lblIdelMin)
        Me.tabAutoUpdate.Controls.Add(Me.txtIdleWaitPeriod)
        Me.tabAutoUpdate.Controls.Add(Me.lblIdleWait)
        Me.tabAutoUpdate.Controls.Add(Me.chkEnableAutoUpdates)
        Me.tabAutoUpdate.Location = New System.Drawing.Point(4, 21)
        Me.tabAutoUpdate.Name = "tabAutoUpdate"
        Me.tabAutoUpdate.Size = New System.Drawing.Size(192, 75)
        Me.tabAutoUpdate.TabIndex = 13
        Me.tabAutoUpdate.Text = "Auto Update"
        Me.tabAutoUpdate.UseVisualStyleBackColor = True
        '
        'lblBetween
        '
        Me.lblBetween.AutoSize = True
        Me.lblBetween.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblBetween.Location = New System.Drawing.Point(130, 71)
        Me.lblBetween.Name = "lblBetween"
        Me.lblBetween.Size = New System.Drawing.Size(28, 13)
        Me.lblBetween.TabIndex = 34
        Me.lblBetween.Text = "and"
        '
        'dtpIdleWindowStart
        '
        Me.dtpIdleWindowStart.CustomFormat = "hh:mm tt"
        Me.dtpIdleWindowStart.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtpIdleWindowStart.Location = New System.Drawing.Point(92, 70)
        Me.dtpIdleWindowStart.Name = "dtpIdleWindowStart"
        Me.dtpIdleWindowStart.ShowUpDown = True
        Me.dtpIdleWindowStart.Size = New System.Drawing.Size(40, 18)
        Me.dtpIdleWindowStart.TabIndex = 32
        Me.dtpIdleWindowStart.Value = New Date(2023, 1, 23, 1, 0, 0, 0)
        '
        'dtpIdleWindowEnd
        '
        Me.dtpIdleWindowEnd.CustomFormat = "hh:mm tt"
        Me.dtpIdleWindowEnd.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtpIdleWindowEnd.Location = New System.Drawing.Point(143, 70)
        Me.dtpIdleWindowEnd.Name = "dtpIdleWindowEnd"
        Me.dtpIdleWindowEnd.ShowUpDown = True
        Me.dtpIdleWindowEnd.Size = New System.Drawing.Size(40, 18)
        Me.dtpIdleWindowEnd.TabIndex = 35
        Me.dtpIdleWindowEnd.Value = New Date(2023, 1, 23, 4, 0, 0, 0)
        '
        'lblUpdateWindow
        '
        Me.lblUpdateWindow.AutoSize = True
        Me.lblUpdateWindow.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblUpdateWindow.Location = New System.Drawing.Point(12, 71)
        Me.lblUpdateWindow.Name = "lblUpdateWindow"
        Me.lblUpdateWindow.Size = New System.Drawing.Size(182, 13)
        Me.lblUpdateWindow.TabIndex = 33
        Me.lblUpdateWindow.Text = "Kiosk will only update between"
        Me.lblUpdateWindow.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblIdelMin
        '
        Me.lblIdelMin.AutoSize = True
        Me.lblIdelMin.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblIdelMin.Location = New System.Drawing.Point(155, 54)
        Me.lblIdelMin.Name = "lblIdelMin"
        Me.lblIdelMin.Size = New System.Drawing.Size(50, 13)
        Me.lblIdelMin.TabIndex = 31
        Me.lblIdelMin.Text = "minutes"
        '
        'txtIdleWaitPeriod
        '
        Me.txtIdleWaitPeriod.BackColor = System.Drawing.SystemColors.Window
        Me.txtIdleWaitPeriod.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtIdleWaitPeriod.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtIdleWaitPeriod.Location = New System.Drawing.Point(126, 53)
        Me.txtIdleWaitPeriod.Name = "txtIdleWaitPeriod"
        Me.txtIdleWaitPeriod.Size = New System.Drawing.Size(30, 20)
        Me.txtIdleWaitPeriod.TabIndex = 30
        Me.txtIdleWaitPeriod.Text = "180"
        Me.txtIdleWaitPeriod.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lblIdleWait
        '
        Me.lblIdleWait.AutoSize = True
        Me.lblIdleWait.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblIdleWait.Location = New System.Drawing.Point(12, 54)
        Me.lblIdleWait.Name = "lblIdleWait"
        Me.lblIdleWait.Size = New System.Drawing.Size(258, 13)
        Me.lblIdleWait.TabIndex = 29
        Me.lblIdleWait.Text = "Kiosk will automatically update when idle for"
        Me.lblIdleWait.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'chkEnableAutoUpdates
        '
        Me.chkEnableAutoUpdates.AutoSize = True
        Me.chkEnableAutoUpdates.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.chkEnableAutoUpdates.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.chkEnableAutoUpdates.Checked = False
        Me.chkEnableAutoUpdates.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkEnableAutoUpdates.Location = New System.Drawing.Point(5, 33)
        Me.chkEnableAutoUpdates.Margin = New System.Windows.Forms.Padding(0)
        Me.chkEnableAutoUpdates.MaximumSize = New System.Drawing.Size(200, 24)
        Me.chkEnableAutoUpdates.MinimumSize = New System.Drawing.Size(96, 12)
        Me.chkEnableAutoUpdates.Name = "chkEnableAutoUpdates"
        Me.chkEnableAutoUpdates.Size = New System.Drawing.Size(167, 15)
        Me.chkEnableAutoUpdates.TabIndex = 28
        Me.chkEnableAutoUpdates.Text = "Enable Auto Updates"
        '
        'tabLogs
        '
        Me.tabLogs.BackColor = System.Drawing.Color.White
        Me.tabLogs.Controls.Add(Me.lblSlowLogsQuery)
        Me.tabLogs.Controls.Add(Me.dtpDispatchEnd)
        Me.tabLogs.Controls.Add(Me.dtpDispatchStart)
        Me.tabLogs.Controls.Add(Me.dgvLog)
        Me.tabLogs.Controls.Add(Me.btnDispatchQueue)
        Me.tabLogs.Location = New System.Drawing.Point(4, 21)
        Me.tabLogs.Name = "tabLogs"
        Me.tabLogs.Padding = New System.Windows.Forms.Padding(3)
        Me.tabLogs.Size = New System.Drawing.Size(192, 75)
        Me.tabLogs.TabIndex = 14
        Me.tabLogs.Text = "Logs"
        '
        'lblSlowLogsQuery
        '
        Me.lblSlowLogsQuery.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblSlowLogsQuery.AutoSize = True
        Me.lblSlowLogsQuery.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSlowLogsQuery.Location = New System.Drawing.Point(-354, 176)
        Me.lblSlowLogsQuery.Name = "lblSlowLogsQuery"
        Me.lblSlowLogsQuery.Size = New System.Drawing.Size(601, 18)
        Me.lblSlowLogsQuery.TabIndex = 4
        Me.lblSlowLogsQuery.Text = "The request will take at least 10 seconds depending on your connection speed."
        Me.lblSlowLogsQuery.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblSlowLogsQuery.Visible = False
        '
        'dtpDispatchEnd
        '
        Me.dtpDispatchEnd.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dtpDispatchEnd.Location = New System.Drawing.Point(230, 6)
        Me.dtpDispatchEnd.MaxDate = New Date(2100, 12, 31, 0, 0, 0, 0)
        Me.dtpDispatchEnd.MinDate = New Date(2017, 1, 2, 0, 0, 0, 0)
        Me.dtpDispatchEnd.Name = "dtpDispatchEnd"
        Me.dtpDispatchEnd.Size = New System.Drawing.Size(90, 20)
        Me.dtpDispatchEnd.TabIndex = 2
        Me.dtpDispatchEnd.Value = New Date(2021, 10, 7, 9, 0, 0, 0)
        '
        'dtpDispatchStart
        '
        Me.dtpDispatchStart.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dtpDispatchStart.Location = New System.Drawing.Point(142, 6)
        Me.dtpDispatchStart.MinDate = New Date(2017, 1, 1, 0, 0, 0, 0)
        Me.dtpDispatchStart.Name = "dtpDispatchStart"
        Me.dtpDispatchStart.Size = New System.Drawing.Size(90, 20)
        Me.dtpDispatchStart.TabIndex = 1
        Me.dtpDispatchStart.Value = New Date(2018, 10, 1, 9, 0, 0, 0)
        '
        'dgvLog
        '
        Me.dgvLog.AllowUserToAddRows = False
        Me.dgvLog.AllowUserToDeleteRows = False
        Me.dgvLog.AllowUserToOrderColumns = True
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle1.BackColor = System.Drawing.Color.DarkBlue
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.Color.White
        DataGridViewCellStyle1.NullValue = "Null"
        DataGridViewCellStyle1.Padding = New System.Windows.Forms.Padding(2)
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvLog.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle2
        Me.dgvLog.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgvLog.BackgroundColor = System.Drawing.Color.White
        Me.dgvLog.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.dgvLog.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvLog.EnableHeadersVisualStyles = False
        Me.dgvLog.Location = New System.Drawing.Point(83, 25)
        Me.dgvLog.Margin = New System.Windows.Forms.Padding(3, 3, 7, 3)
        Me.dgvLog.Name = "dgvLog"
        Me.dgvLog.RowHeadersWidth = 82
        DataGridViewCellStyle2.BackColor = System.Drawing.Color.FromArgb(CType(CType(247, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(252, Byte), Integer))
        Me.dgvLog.RowsDefaultCellStyle = DataGridViewCellStyle2
        Me.dgvLog.Size = New System.Drawing.Size(0, 3)
        Me.dgvLog.TabIndex = 0
        '
        'btnDispatchQueue
        '
        Me.btnDispatchQueue.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnDispatchQueue.Location = New System.Drawing.Point(319, 6)
        Me.btnDispatchQueue.Name = "btnDispatchQueue"
        Me.btnDispatchQueue.Size = New System.Drawing.Size(40, 18)
        Me.btnDispatchQueue.TabIndex = 3
        Me.btnDispatchQueue.Text = "View Email Alerts"
        Me.btnDispatchQueue.UseVisualStyleBackColor = False
        '
        'TabDriverLicenseReader
        '
        Me.TabDriverLicenseReader.BackColor = System.Drawing.Color.White
        Me.TabDriverLicenseReader.Controls.Add(Me.cmbIdCardScannerDpi)
        Me.TabDriverLicenseReader.Controls.Add(Me.cmbIDCardScannerSource)
        Me.TabDriverLicenseReader.Controls.Add(Me.chkEnableIdCardScanner)
        Me.TabDriverLicenseReader.Controls.Add(Me.lblIdCardScannerDpi)
        Me.TabDriverLicenseReader.Controls.Add(Me.lblIdCardScannerColor)
        Me.TabDriverLicenseReader.Controls.Add(Me.lblIdCardScannerSource)
        Me.TabDriverLicenseReader.Controls.Add(Me.cmbIdCardScannerColor)
        Me.TabDriverLicenseReader.Location = New System.Drawing.Point(4, 21)
        Me.TabDriverLicenseReader.Name = "TabDriverLicenseReader"
        Me.TabDriverLicenseReader.Padding = New System.Windows.Forms.Padding(3)
        Me.TabDriverLicenseReader.Size = New System.Drawing.Size(192, 75)
        Me.TabDriverLicenseReader.TabIndex = 16
        Me.TabDriverLicenseReader.Text = "ID Scanner"
        '
        'cmbIdCardScannerDpi
        '
        Me.cmbIdCardScannerDpi.BackColor = System.Drawing.Color.White
        Me.cmbIdCardScannerDpi.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbIdCardScannerDpi.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbIdCardScannerDpi.FormattingEnabled = True
        Me.cmbIdCardScannerDpi.Items.AddRange(New Object() {"300", "600"})
        Me.cmbIdCardScannerDpi.Location = New System.Drawing.Point(163, 101)
        Me.cmbIdCardScannerDpi.Name = "cmbIdCardScannerDpi"
        Me.cmbIdCardScannerDpi.Size = New System.Drawing.Size(118, 21)
        Me.cmbIdCardScannerDpi.TabIndex = 6
        '
        'cmbIDCardScannerSource
        '
        Me.cmbIDCardScannerSource.BackColor = System.Drawing.Color.White
        Me.cmbIDCardScannerSource.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbIDCardScannerSource.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbIDCardScannerSource.FormattingEnabled = True
        Me.cmbIDCardScannerSource.Location = New System.Drawing.Point(163, 67)
        Me.cmbIDCardScannerSource.Name = "cmbIDCardScannerSource"
        Me.cmbIDCardScannerSource.Size = New System.Drawing.Size(118, 21)
        Me.cmbIDCardScannerSource.TabIndex = 2
        '
        'chkEnableIdCardScanner
        '
        Me.chkEnableIdCardScanner.AutoSize = True
        Me.chkEnableIdCardScanner.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.chkEnableIdCardScanner.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.chkEnableIdCardScanner.Checked = False
        Me.chkEnableIdCardScanner.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkEnableIdCardScanner.Location = New System.Drawing.Point(119, 51)
        Me.chkEnableIdCardScanner.Margin = New System.Windows.Forms.Padding(0)
        Me.chkEnableIdCardScanner.MaximumSize = New System.Drawing.Size(250, 24)
        Me.chkEnableIdCardScanner.MinimumSize = New System.Drawing.Size(96, 12)
        Me.chkEnableIdCardScanner.Name = "chkEnableIdCardScanner"
        Me.chkEnableIdCardScanner.Size = New System.Drawing.Size(250, 15)
        Me.chkEnableIdCardScanner.TabIndex = 0
        Me.chkEnableIdCardScanner.Text = "Enable ID card scanner (TT Scan 800)"
        '
        'lblIdCardScannerDpi
        '
        Me.lblIdCardScannerDpi.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblIdCardScannerDpi.Location = New System.Drawing.Point(119, 103)
        Me.lblIdCardScannerDpi.Name = "lblIdCardScannerDpi"
        Me.lblIdCardScannerDpi.Size = New System.Drawing.Size(40, 18)
        Me.lblIdCardScannerDpi.TabIndex = 5
        Me.lblIdCardScannerDpi.Text = "Dpi"
        Me.lblIdCardScannerDpi.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblIdCardScannerColor
        '
        Me.lblIdCardScannerColor.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblIdCardScannerColor.Location = New System.Drawing.Point(119, 83)
        Me.lblIdCardScannerColor.Name = "lblIdCardScannerColor"
        Me.lblIdCardScannerColor.Size = New System.Drawing.Size(40, 18)
        Me.lblIdCardScannerColor.TabIndex = 3
        Me.lblIdCardScannerColor.Text = "Color"
        Me.lblIdCardScannerColor.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblIdCardScannerSource
        '
        Me.lblIdCardScannerSource.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblIdCardScannerSource.Location = New System.Drawing.Point(110, 67)
        Me.lblIdCardScannerSource.Name = "lblIdCardScannerSource"
        Me.lblIdCardScannerSource.Size = New System.Drawing.Size(50, 18)
        Me.lblIdCardScannerSource.TabIndex = 1
        Me.lblIdCardScannerSource.Text = "Source"
        Me.lblIdCardScannerSource.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'cmbIdCardScannerColor
        '
        Me.cmbIdCardScannerColor.BackColor = System.Drawing.SystemColors.Window
        Me.cmbIdCardScannerColor.BorderItemColor = System.Drawing.Color.Transparent
        Me.cmbIdCardScannerColor.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cmbIdCardScannerColor.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbIdCardScannerColor.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbIdCardScannerColor.FormattingEnabled = True
        Me.cmbIdCardScannerColor.Location = New System.Drawing.Point(163, 83)
        Me.cmbIdCardScannerColor.Name = "cmbIdCardScannerColor"
        Me.cmbIdCardScannerColor.SelectedItemName = Nothing
        Me.cmbIdCardScannerColor.SelectedItemTag = Nothing
        Me.cmbIdCardScannerColor.Size = New System.Drawing.Size(118, 21)
        Me.cmbIdCardScannerColor.TabIndex = 4
        '
        'tabResources
        '
        Me.tabResources.BackColor = System.Drawing.Color.White
        Me.tabResources.Controls.Add(Me.txtResourceScheduleDays)
        Me.tabResources.Controls.Add(Me.txtRoomViewRefreshInterval)
        Me.tabResources.Controls.Add(Me.lblResourceAlertTabError)
        Me.tabResources.Controls.Add(Me.cmbMeetingRoomResource)
        Me.tabResources.Controls.Add(Me.chkMeetingRoomDisplayEnabled)
        Me.tabResources.Controls.Add(Me.lblResourceScheduleDays)
        Me.tabResources.Controls.Add(Me.lblResourceScheduleDaysText)
        Me.tabResources.Controls.Add(Me.lblRoomViewRefreshInterval)
        Me.tabResources.Controls.Add(Me.lblRoomViewRefreshIntervalMins)
        Me.tabResources.Controls.Add(Me.chkResourceEventEditReqAuth)
        Me.tabResources.Controls.Add(Me.chkResourceReservationReqAuth)
        Me.tabResources.Controls.Add(Me.chkResourceReservationEnabled)
        Me.tabResources.Controls.Add(Me.chkResourceEventEditEnabled)
        Me.tabResources.Location = New System.Drawing.Point(4, 21)
        Me.tabResources.Name = "tabResources"
        Me.tabResources.Size = New System.Drawing.Size(192, 75)
        Me.tabResources.TabIndex = 15
        Me.tabResources.Text = "Resources"
        '
        'txtResourceScheduleDays
        '
        Me.txtResourceScheduleDays.AcceptsReturn = True
        Me.txtResourceScheduleDays.BackColor = System.Drawing.SystemColors.Window
        Me.txtResourceScheduleDays.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtResourceScheduleDays.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtResourceScheduleDays.Location = New System.Drawing.Point(175, 138)
        Me.txtResourceScheduleDays.MaxLength = 2
        Me.txtResourceScheduleDays.Name = "txtResourceScheduleDays"
        Me.txtResourceScheduleDays.Size = New System.Drawing.Size(17, 20)
        Me.txtResourceScheduleDays.TabIndex = 8
        Me.txtResourceScheduleDays.Text = "2"
        '
        'txtRoomViewRefreshInterval
        '
        Me.txtRoomViewRefreshInterval.AcceptsReturn = True
        Me.txtRoomViewRefreshInterval.BackColor = System.Drawing.SystemColors.Window
        Me.txtRoomViewRefreshInterval.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtRoomViewRefreshInterval.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtRoomViewRefreshInterval.Location = New System.Drawing.Point(175, 118)
        Me.txtRoomViewRefreshInterval.MaxLength = 2
        Me.txtRoomViewRefreshInterval.Name = "txtRoomViewRefreshInterval"
        Me.txtRoomViewRefreshInterval.Size = New System.Drawing.Size(17, 20)
        Me.txtRoomViewRefreshInterval.TabIndex = 7
        Me.txtRoomViewRefreshInterval.Text = "5"
        '
        'lblResourceAlertTabError
        '
        Me.lblResourceAlertTabError.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblResourceAlertTabError.ForeColor = System.Drawing.Color.Red
        Me.lblResourceAlertTabError.Location = New System.Drawing.Point(8, 12)
        Me.lblResourceAlertTabError.Name = "lblResourceAlertTabError"
        Me.lblResourceAlertTabError.Size = New System.Drawing.Size(422, 17)
        Me.lblResourceAlertTabError.TabIndex = 39
        Me.lblResourceAlertTabError.Text = "Error message"
        Me.lblResourceAlertTabError.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'cmbMeetingRoomResource
        '
        Me.cmbMeetingRoomResource.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.cmbMeetingRoomResource.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbMeetingRoomResource.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbMeetingRoomResource.FormattingEnabled = True
        Me.cmbMeetingRoomResource.Location = New System.Drawing.Point(91, -27)
        Me.cmbMeetingRoomResource.Name = "cmbMeetingRoomResource"
        Me.cmbMeetingRoomResource.Size = New System.Drawing.Size(143, 21)
        Me.cmbMeetingRoomResource.TabIndex = 2
        '
        'chkMeetingRoomDisplayEnabled
        '
        Me.chkMeetingRoomDisplayEnabled.AutoSize = True
        Me.chkMeetingRoomDisplayEnabled.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.chkMeetingRoomDisplayEnabled.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.chkMeetingRoomDisplayEnabled.Checked = False
        Me.chkMeetingRoomDisplayEnabled.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkMeetingRoomDisplayEnabled.Location = New System.Drawing.Point(66, 33)
        Me.chkMeetingRoomDisplayEnabled.Margin = New System.Windows.Forms.Padding(0)
        Me.chkMeetingRoomDisplayEnabled.MaximumSize = New System.Drawing.Size(200, 24)
        Me.chkMeetingRoomDisplayEnabled.MinimumSize = New System.Drawing.Size(96, 12)
        Me.chkMeetingRoomDisplayEnabled.Name = "chkMeetingRoomDisplayEnabled"
        Me.chkMeetingRoomDisplayEnabled.Size = New System.Drawing.Size(200, 15)
        Me.chkMeetingRoomDisplayEnabled.TabIndex = 1
        Me.chkMeetingRoomDisplayEnabled.Text = "Enable Resources Availability"
        '
        'lblResourceScheduleDays
        '
        Me.lblResourceScheduleDays.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblResourceScheduleDays.Location = New System.Drawing.Point(84, 133)
        Me.lblResourceScheduleDays.Name = "lblResourceScheduleDays"
        Me.lblResourceScheduleDays.Size = New System.Drawing.Size(90, 18)
        Me.lblResourceScheduleDays.TabIndex = 18
        Me.lblResourceScheduleDays.Text = "Display Resource Schedule for "
        Me.lblResourceScheduleDays.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblResourceScheduleDaysText
        '
        Me.lblResourceScheduleDaysText.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblResourceScheduleDaysText.Location = New System.Drawing.Point(191, 133)
        Me.lblResourceScheduleDaysText.Name = "lblResourceScheduleDaysText"
        Me.lblResourceScheduleDaysText.Size = New System.Drawing.Size(44, 18)
        Me.lblResourceScheduleDaysText.TabIndex = 20
        Me.lblResourceScheduleDaysText.Text = "days"
        Me.lblResourceScheduleDaysText.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblRoomViewRefreshInterval
        '
        Me.lblRoomViewRefreshInterval.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblRoomViewRefreshInterval.Location = New System.Drawing.Point(84, 113)
        Me.lblRoomViewRefreshInterval.Name = "lblRoomViewRefreshInterval"
        Me.lblRoomViewRefreshInterval.Size = New System.Drawing.Size(90, 18)
        Me.lblRoomViewRefreshInterval.TabIndex = 15
        Me.lblRoomViewRefreshInterval.Text = "Refresh interval"
        Me.lblRoomViewRefreshInterval.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblRoomViewRefreshIntervalMins
        '
        Me.lblRoomViewRefreshIntervalMins.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblRoomViewRefreshIntervalMins.Location = New System.Drawing.Point(191, 113)
        Me.lblRoomViewRefreshIntervalMins.Name = "lblRoomViewRefreshIntervalMins"
        Me.lblRoomViewRefreshIntervalMins.Size = New System.Drawing.Size(44, 18)
        Me.lblRoomViewRefreshIntervalMins.TabIndex = 17
        Me.lblRoomViewRefreshIntervalMins.Text = "mins"
        Me.lblRoomViewRefreshIntervalMins.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'chkResourceEventEditReqAuth
        '
        Me.chkResourceEventEditReqAuth.AutoSize = True
        Me.chkResourceEventEditReqAuth.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.chkResourceEventEditReqAuth.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.chkResourceEventEditReqAuth.Checked = False
        Me.chkResourceEventEditReqAuth.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkResourceEventEditReqAuth.Location = New System.Drawing.Point(129, 97)
        Me.chkResourceEventEditReqAuth.Margin = New System.Windows.Forms.Padding(0)
        Me.chkResourceEventEditReqAuth.MaximumSize = New System.Drawing.Size(200, 24)
        Me.chkResourceEventEditReqAuth.MinimumSize = New System.Drawing.Size(96, 12)
        Me.chkResourceEventEditReqAuth.Name = "chkResourceEventEditReqAuth"
        Me.chkResourceEventEditReqAuth.Size = New System.Drawing.Size(177, 15)
        Me.chkResourceEventEditReqAuth.TabIndex = 6
        Me.chkResourceEventEditReqAuth.Text = "Require Authentication"
        '
        'chkResourceReservationReqAuth
        '
        Me.chkResourceReservationReqAuth.AutoSize = True
        Me.chkResourceReservationReqAuth.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.chkResourceReservationReqAuth.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.chkResourceReservationReqAuth.Checked = False
        Me.chkResourceReservationReqAuth.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkResourceReservationReqAuth.Location = New System.Drawing.Point(108, 65)
        Me.chkResourceReservationReqAuth.Margin = New System.Windows.Forms.Padding(0)
        Me.chkResourceReservationReqAuth.MaximumSize = New System.Drawing.Size(200, 24)
        Me.chkResourceReservationReqAuth.MinimumSize = New System.Drawing.Size(96, 12)
        Me.chkResourceReservationReqAuth.Name = "chkResourceReservationReqAuth"
        Me.chkResourceReservationReqAuth.Size = New System.Drawing.Size(177, 15)
        Me.chkResourceReservationReqAuth.TabIndex = 4
        Me.chkResourceReservationReqAuth.Text = "Require Authentication"
        '
        'chkResourceReservationEnabled
        '
        Me.chkResourceReservationEnabled.AutoSize = True
        Me.chkResourceReservationEnabled.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.chkResourceReservationEnabled.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.chkResourceReservationEnabled.Checked = False
        Me.chkResourceReservationEnabled.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkResourceReservationEnabled.Location = New System.Drawing.Point(87, 49)
        Me.chkResourceReservationEnabled.Margin = New System.Windows.Forms.Padding(0)
        Me.chkResourceReservationEnabled.MaximumSize = New System.Drawing.Size(200, 24)
        Me.chkResourceReservationEnabled.MinimumSize = New System.Drawing.Size(96, 12)
        Me.chkResourceReservationEnabled.Name = "chkResourceReservationEnabled"
        Me.chkResourceReservationEnabled.Size = New System.Drawing.Size(149, 15)
        Me.chkResourceReservationEnabled.TabIndex = 3
        Me.chkResourceReservationEnabled.Text = "Allow Reservation"
        '
        'chkResourceEventEditEnabled
        '
        Me.chkResourceEventEditEnabled.AutoSize = True
        Me.chkResourceEventEditEnabled.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.chkResourceEventEditEnabled.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.chkResourceEventEditEnabled.Checked = False
        Me.chkResourceEventEditEnabled.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkResourceEventEditEnabled.Location = New System.Drawing.Point(108, 81)
        Me.chkResourceEventEditEnabled.Margin = New System.Windows.Forms.Padding(0)
        Me.chkResourceEventEditEnabled.MaximumSize = New System.Drawing.Size(200, 24)
        Me.chkResourceEventEditEnabled.MinimumSize = New System.Drawing.Size(96, 12)
        Me.chkResourceEventEditEnabled.Name = "chkResourceEventEditEnabled"
        Me.chkResourceEventEditEnabled.Size = New System.Drawing.Size(200, 15)
        Me.chkResourceEventEditEnabled.TabIndex = 5
        Me.chkResourceEventEditEnabled.Text = "Allow Reservation Changes"
        '
        'lblVersion
        '
        Me.lblVersion.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.lblVersion.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblVersion.Location = New System.Drawing.Point(175, 273)
        Me.lblVersion.Name = "lblVersion"
        Me.lblVersion.Size = New System.Drawing.Size(95, 10)
        Me.lblVersion.TabIndex = 5
        Me.lblVersion.Text = "Version: 10.0.0"
        Me.lblVersion.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'bwLoadTabSettings
        '
        Me.bwLoadTabSettings.WorkerReportsProgress = True
        Me.bwLoadTabSettings.WorkerSupportsCancellation = True
        '
        'lblMessage
        '
        Me.lblMessage.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.lblMessage.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMessage.ForeColor = System.Drawing.Color.Black
        Me.lblMessage.Location = New System.Drawing.Point(66, 10)
        Me.lblMessage.Name = "lblMessage"
        Me.lblMessage.Size = New System.Drawing.Size(320, 10)
        Me.lblMessage.TabIndex = 15
        Me.lblMessage.Text = "Loading..."
        Me.lblMessage.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'cmdRegister
        '
        Me.cmdRegister.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.cmdRegister.BackColor = System.Drawing.Color.FromArgb(CType(CType(21, Byte), Integer), CType(CType(154, Byte), Integer), CType(CType(237, Byte), Integer))
        Me.cmdRegister.FlatAppearance.BorderSize = 0
        Me.cmdRegister.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdRegister.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdRegister.ForeColor = System.Drawing.Color.White
        Me.cmdRegister.Location = New System.Drawing.Point(95, 265)
        Me.cmdRegister.Name = "cmdRegister"
        Me.cmdRegister.Size = New System.Drawing.Size(75, 25)
        Me.cmdRegister.TabIndex = 4
        Me.cmdRegister.Text = "Register"
        Me.cmdRegister.UseVisualStyleBackColor = False
        '
        'cmdExitApplication
        '
        Me.cmdExitApplication.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.cmdExitApplication.BackColor = System.Drawing.Color.FromArgb(CType(CType(102, Byte), Integer), CType(CType(102, Byte), Integer), CType(CType(102, Byte), Integer))
        Me.cmdExitApplication.FlatAppearance.BorderSize = 0
        Me.cmdExitApplication.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdExitApplication.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdExitApplication.ForeColor = System.Drawing.Color.White
        Me.cmdExitApplication.Location = New System.Drawing.Point(10, 265)
        Me.cmdExitApplication.Name = "cmdExitApplication"
        Me.cmdExitApplication.Size = New System.Drawing.Size(75, 25)
        Me.cmdExitApplication.TabIndex = 3
        Me.cmdExitApplication.Text = "Exit App"
        Me.cmdExitApplication.UseVisualStyleBackColor = False
        '
        'cmdSave
        '
        Me.cmdSave.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.cmdSave.BackColor = System.Drawing.Color.FromArgb(CType(CType(119, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(35, Byte), Integer))
        Me.cmdSave.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.cmdSave.FlatAppearance.BorderSize = 0
        Me.cmdSave.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdSave.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdSave.ForeColor = System.Drawing.Color.White
        Me.cmdSave.Location = New System.Drawing.Point(280, 265)
        Me.cmdSave.Name = "cmdSave"
        Me.cmdSave.Size = New System.Drawing.Size(75, 25)
        Me.cmdSave.TabIndex = 0
        Me.cmdSave.Text = "Save"
        Me.cmdSave.UseVisualStyleBackColor = False
        '
        'cmdCancel
        '
        Me.cmdCancel.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.cmdCancel.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(28, Byte), Integer), CType(CType(23, Byte), Integer))
        Me.cmdCancel.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.cmdCancel.FlatAppearance.BorderSize = 0
        Me.cmdCancel.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdCancel.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdCancel.ForeColor = System.Drawing.Color.White
        Me.cmdCancel.Location = New System.Drawing.Point(365, 265)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(75, 25)
        Me.cmdCancel.TabIndex = 1
        Me.cmdCancel.Text = "Cancel"
        Me.cmdCancel.UseVisualStyleBackColor = False
        '
        'btnResetLabelCount
        '
        Me.btnResetLabelCount.BackColor = System.Drawing.Color.FromArgb(CType(CType(119, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(35, Byte), Integer))
        Me.btnResetLabelCount.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.btnResetLabelCount.FlatAppearance.BorderSize = 0
        Me.btnResetLabelCount.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnResetLabelCount.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnResetLabelCount.ForeColor = System.Drawing.Color.White
        Me.btnResetLabelCount.Location = New System.Drawing.Point(114, 74)
        Me.btnResetLabelCount.Name = "btnResetLabelCount"
        Me.btnResetLabelCount.Size = New System.Drawing.Size(95, 20)
        Me.btnResetLabelCount.TabIndex = 8
        Me.btnResetLabelCount.Text = "Reset Count"
        Me.btnResetLabelCount.UseVisualStyleBackColor = False
        '
        'bwFaceSync
        '
        Me.bwFaceSync.WorkerReportsProgress = True
        Me.bwFaceSync.WorkerSupportsCancellation = True
        '
        'frmAdmin
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(233, Byte), Integer), CType(CType(242, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(450, 300)
        Me.ControlBox = False
        Me.Controls.Add(Me.lblMessage)
        Me.Controls.Add(Me.lblVersion)
        Me.Controls.Add(Me.cmdRegister)
        Me.Controls.Add(Me.cmdExitApplication)
        Me.Controls.Add(Me.cmdSave)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.tabAdmin)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "frmAdmin"
        Me.Text = "Admin"
        Me.tabAdmin.ResumeLayout(False)
        Me.tabGeneral.ResumeLayout(False)
        Me.tabGeneral.PerformLayout()
        Me.tabOptions.ResumeLayout(False)
        Me.tabOptions.PerformLayout()
        Me.tabStatus.ResumeLayout(False)
        Me.tabStatus.PerformLayout()
        Me.TabVisitorManagement.ResumeLayout(False)
        Me.TabControlVisitor.ResumeLayout(False)
        Me.tabGuests.ResumeLayout(False)
        Me.tabGuests.PerformLayout()
        Me.PanelUniqueVisitor.ResumeLayout(False)
        Me.PanelUniqueVisitor.PerformLayout()
        Me.tabGuestAdvancedOptions.ResumeLayout(False)
        Me.tabGuestAdvancedOptions.PerformLayout()
        CType(Me.nudHereToSeeMinSearchChars, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudSignOutMinSearchChars, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.numGuestCancelTimeout, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.numGuestQuestionTimeout, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.numGuestConfirmTimeout, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabAlerts.ResumeLayout(False)
        Me.tabAlerts.PerformLayout()
        Me.tabGuestQuestions.ResumeLayout(False)
        Me.tabGuestQuestions.PerformLayout()
        Me.tabBadgeAssign.ResumeLayout(False)
        Me.tabBadgeAssign.PerformLayout()
        Me.tabLabelPrinting.ResumeLayout(False)
        Me.tabLabelPrinting.PerformLayout()
        CType(Me.dgvTemplateFields, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBoxTemplate, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabLabelAlerts.ResumeLayout(False)
        Me.tabLabelAlerts.PerformLayout()
        CType(Me.nudLowLabelWarning, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudInitialLabelCount, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabIDScanner.ResumeLayout(False)
        Me.tabIDScanner.PerformLayout()
        Me.gbCropped.ResumeLayout(False)
        Me.gbCropped.PerformLayout()
        Me.gbFront.ResumeLayout(False)
        Me.gbFront.PerformLayout()
        Me.gbBack.ResumeLayout(False)
        Me.gbBack.PerformLayout()
        Me.tabLanguages.ResumeLayout(False)
        Me.tabLanguages.PerformLayout()
        Me.tabSummaryPage.ResumeLayout(False)
        Me.tabSummaryPage.PerformLayout()
        Me.tabScreeningSettings.ResumeLayout(False)
        Me.tabScreeningSettings.PerformLayout()
        CType(Me.nudMinTemp, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudMaxTemp, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabScreeningAdvanced.ResumeLayout(False)
        Me.tabScreeningAdvanced.PerformLayout()
        CType(Me.imgValidTempHelp, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudMinValidTemp, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudMaxValidTemp, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabCustomTexts.ResumeLayout(False)
        Me.TabControlCustomTexts.ResumeLayout(False)
        Me.TabPageGeneral.ResumeLayout(False)
        CType(Me.numTextBoxSize, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgvBackgrounds, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel6.ResumeLayout(False)
        Me.Panel6.PerformLayout()
        Me.TabPageLabels.ResumeLayout(False)
        CType(Me.dgvLabels, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelFilterLabels.ResumeLayout(False)
        Me.PanelFilterLabels.PerformLayout()
        Me.TabPageButtons.ResumeLayout(False)
        CType(Me.dgvButtons, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelFilterButtons.ResumeLayout(False)
        Me.PanelFilterButtons.PerformLayout()
        Me.TabPageTextBoxes.ResumeLayout(False)
        CType(Me.dgvTextBoxes, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel3.ResumeLayout(False)
        Me.Panel3.PerformLayout()
        Me.TabPageControls.ResumeLayout(False)
        CType(Me.dgvCustomControls, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel4.ResumeLayout(False)
        Me.Panel4.PerformLayout()
        Me.TabPagePrompts.ResumeLayout(False)
        CType(Me.dgvPopups, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel5.ResumeLayout(False)
        Me.Panel5.PerformLayout()
        Me.tabComms.ResumeLayout(False)
        Me.tabComms.PerformLayout()
        Me.PanelCommC.ResumeLayout(False)
        Me.PanelCommC.PerformLayout()
        Me.PanelCommA.ResumeLayout(False)
        Me.PanelCommA.PerformLayout()
        Me.PanelCommD.ResumeLayout(False)
        Me.PanelCommD.PerformLayout()
        CType(Me.nudQuickMessageDelay, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelCommB.ResumeLayout(False)
        Me.PanelCommB.PerformLayout()
        Me.TabFaceScanner.ResumeLayout(False)
        Me.TabFaceScanner.PerformLayout()
        Me.tabCamera.ResumeLayout(False)
        Me.tabCamera.PerformLayout()
        CType(Me.numTimeBetweenPics, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.numNumberOfPics, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabViews.ResumeLayout(False)
        Me.tabViews.PerformLayout()
        Me.tabStatusButtons.ResumeLayout(False)
        Me.tabReturningButtons.ResumeLayout(False)
        Me.tabDoorControl.ResumeLayout(False)
        Me.TabsDoorControl.ResumeLayout(False)
        Me.TabPageDCGeneral.ResumeLayout(False)
        Me.TabPageDCGeneral.PerformLayout()
        Me.TabPage2.ResumeLayout(False)
        Me.TabPage2.PerformLayout()
        CType(Me.numRelayPort, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage3.ResumeLayout(False)
        Me.TabPage3.PerformLayout()
        CType(Me.numRelayPort2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage4.ResumeLayout(False)
        Me.TabPage4.PerformLayout()
        CType(Me.numRelayPort3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage5.ResumeLayout(False)
        Me.TabPage5.PerformLayout()
        CType(Me.numRelayPort4, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabScreenLocking.ResumeLayout(False)
        Me.TabScreenLocking.PerformLayout()
        Me.tabAutoUpdate.ResumeLayout(False)
        Me.tabAutoUpdate.PerformLayout()
        Me.tabLogs.ResumeLayout(False)
        Me.tabLogs.PerformLayout()
        CType(Me.dgvLog, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabDriverLicenseReader.ResumeLayout(False)
        Me.TabDriverLicenseReader.PerformLayout()
        Me.tabResources.ResumeLayout(False)
        Me.tabResources.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

End Class
