Partial Class frmAddEditGuestQuestion
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.lblError = New System.Windows.Forms.Label()
        Me.cmdCancel = New HelperLibrary.AdvButton()
        Me.cmdSave = New HelperLibrary.AdvButton()
        Me.txtQuestion = New System.Windows.Forms.TextBox()
        Me.lblQuestionText = New System.Windows.Forms.Label()
        Me.btnCustomOptionDelete = New HelperLibrary.AdvButton()
        Me.btnCustomOptionEdit = New HelperLibrary.AdvButton()
        Me.btnCustomOptionNew = New HelperLibrary.AdvButton()
        Me.lstOptions = New System.Windows.Forms.ListView()
        Me.chCustomOptionDefault = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.chCustomOptionName = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.bwLoadQuestion = New System.ComponentModel.BackgroundWorker()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.btnCustomOptionDown = New HelperLibrary.AdvButton()
        Me.btnCustomOptionUp = New HelperLibrary.AdvButton()
        Me.txtOptionCaption = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.lblDefaultValue = New System.Windows.Forms.Label()
        Me.pnlDefaultValue = New System.Windows.Forms.Panel()
        Me.lblTextAlignment = New System.Windows.Forms.Label()
        Me.bwLoadFile = New System.ComponentModel.BackgroundWorker()
        Me.ofdFileUpload = New System.Windows.Forms.OpenFileDialog()
        Me.sfdFileDownload = New System.Windows.Forms.SaveFileDialog()
        Me.btnOpenManageTranslations = New HelperLibrary.AdvButton()
        Me.btnDecisions = New HelperLibrary.AdvButton()
        Me.tcQuestionTypes = New System.Windows.Forms.TabControl()
        Me.tpGeneral = New System.Windows.Forms.TabPage()
        Me.intDaysToSkip = New System.Windows.Forms.NumericUpDown()
        Me.chkAutoProceed = New YesNoToggle()
        Me.chkRequireTemperature = New YesNoToggle()
        Me.chkHideOnPrereg = New YesNoToggle()
        Me.chkRequireOnPrereg = New YesNoToggle()
        Me.chkRenewAnswerAfter = New YesNoToggle()
        Me.chkShowToFirstPreReg = New YesNoToggle()
        Me.lblHrs = New System.Windows.Forms.Label()
        Me.intHoursToSkip = New System.Windows.Forms.NumericUpDown()
        Me.cmbTextAlignment = New HelperLibrary.AdvComboBox()
        Me.chkSkipAnswered = New YesNoToggle()
        Me.chkAutoPopulate = New YesNoToggle()
        Me.cmbCustomFields = New HelperLibrary.AdvComboBox()
        Me.chkShow = New YesNoToggle()
        Me.chkRequired = New YesNoToggle()
        Me.lblDays = New System.Windows.Forms.Label()
        Me.tpAgreement = New System.Windows.Forms.TabPage()
        Me.lblAgreement = New System.Windows.Forms.Label()
        Me.txtAgreement = New System.Windows.Forms.TextBox()
        Me.btnAgreementUpload = New HelperLibrary.AdvButton()
        Me.btnAgreementDownload = New HelperLibrary.AdvButton()
        Me.lblIfAccepted = New System.Windows.Forms.Label()
        Me.cmbFileAcceptedOptions = New HelperLibrary.AdvComboBox()
        Me.btnAgreementDelete = New HelperLibrary.AdvButton()
        Me.tpCamera = New System.Windows.Forms.TabPage()
        Me.cmbGuestPictureExistOptions = New HelperLibrary.AdvComboBox()
        Me.numPictureCountdown = New System.Windows.Forms.NumericUpDown()
        Me.lblGuestPictureExists = New System.Windows.Forms.Label()
        Me.chkEnablePictureCountdown = New YesNoToggle()
        Me.tpContactName = New System.Windows.Forms.TabPage()
        Me.chkNameSearchEnabled = New YesNoToggle()
        Me.chkSplitNameField = New YesNoToggle()
        Me.tpCompany = New System.Windows.Forms.TabPage()
        Me.chkCompanySearchEnabled = New YesNoToggle()
        Me.tpCustomOptions = New System.Windows.Forms.TabPage()
        Me.tpHereToSee = New System.Windows.Forms.TabPage()
        Me.lblHostProfiles = New System.Windows.Forms.Label()
        Me.btnHereToSeeProfileEdit = New HelperLibrary.AdvButton()
        Me.btnHereToSeeProfileClone = New HelperLibrary.AdvButton()
        Me.btnHereToSeeProfileDelete = New HelperLibrary.AdvButton()
        Me.btnHereToSeeProfileNew = New HelperLibrary.AdvButton()
        Me.lstHereToSeeProfiles = New System.Windows.Forms.ListView()
        Me.chHereToSeeDefault = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.chHereToSeeProfileName = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.chHereToSeeFilterType = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.chHereToSeeFilter = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.chHereToSeeDisplayAs = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.tpSignature = New System.Windows.Forms.TabPage()
        Me.lblGuestSignatureExists = New System.Windows.Forms.Label()
        Me.cmbSignatureExistOptions = New HelperLibrary.AdvComboBox()
        Me.tpVideo = New System.Windows.Forms.TabPage()
        Me.btnVideoClear = New HelperLibrary.AdvButton()
        Me.lblVideoLocation = New System.Windows.Forms.Label()
        Me.txtVideoLocation = New System.Windows.Forms.TextBox()
        Me.btnVideoBrowse = New HelperLibrary.AdvButton()
        Me.numGuestVideoDaysUntilShownAgain = New System.Windows.Forms.NumericUpDown()
        Me.lblGuestVideoDays = New System.Windows.Forms.Label()
        Me.lblGuestVideoMinutes = New System.Windows.Forms.Label()
        Me.numGuestVideoMinutesToAllowSkip = New System.Windows.Forms.NumericUpDown()
        Me.chkGuestVideoAllowSkipIfAlreadyWatched = New YesNoToggle()
        Me.chkGuestVideoDontShowIfWatchedRecently = New YesNoToggle()
        Me.chkGuestVideoPlayFullscreen = New YesNoToggle()
        Me.chkGuestVideoPlayImmediately = New YesNoToggle()
        Me.chkGuestVideoAllowMediaControl = New YesNoToggle()
        Me.chkGuestVideoForceWatch = New YesNoToggle()
        Me.chkGuestVideoAllowSkipIfWatchedXMinutes = New YesNoToggle()
        Me.chkGuestVideoAutoProgressPageOnCompletion = New YesNoToggle()
        Me.tpWebViewer = New System.Windows.Forms.TabPage()
        Me.txtWebPageViewerUrl = New System.Windows.Forms.TextBox()
        Me.rbWebPageViewerUrl = New System.Windows.Forms.RadioButton()
        Me.rbWebPageViewerStaticFile = New System.Windows.Forms.RadioButton()
        Me.btnWebPageViewerDeleteFile = New HelperLibrary.AdvButton()
        Me.txtWebPageViewerStaticFile = New System.Windows.Forms.TextBox()
        Me.btnWebPageViewerUpload = New HelperLibrary.AdvButton()
        Me.btnWebPageViewerDownload = New HelperLibrary.AdvButton()
        Me.ofdVideo = New System.Windows.Forms.OpenFileDialog()
        Me.flpLoader = New System.Windows.Forms.FlowLayoutPanel()
        Me.pbLoader = New AForge.Controls.PictureBox()
        Me.tcQuestionTypes.SuspendLayout()
        Me.tpGeneral.SuspendLayout()
        CType(Me.intDaysToSkip, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.intHoursToSkip, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tpAgreement.SuspendLayout()
        Me.tpCamera.SuspendLayout()
        CType(Me.numPictureCountdown, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tpContactName.SuspendLayout()
        Me.tpCompany.SuspendLayout()
        Me.tpCustomOptions.SuspendLayout()
        Me.tpHereToSee.SuspendLayout()
        Me.tpSignature.SuspendLayout()
        Me.tpVideo.SuspendLayout()
        CType(Me.numGuestVideoDaysUntilShownAgain, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.numGuestVideoMinutesToAllowSkip, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tpWebViewer.SuspendLayout()
        Me.flpLoader.SuspendLayout()
        CType(Me.pbLoader, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lblError
        '
        Me.lblError.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.lblError.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.249999!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblError.ForeColor = System.Drawing.Color.Red
        Me.lblError.Location = New System.Drawing.Point(66, 10)
        Me.lblError.Name = "lblError"
        Me.lblError.Size = New System.Drawing.Size(300, 20)
        Me.lblError.TabIndex = 0
        Me.lblError.Text = "Error message"
        Me.lblError.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'cmdCancel
        '
        Me.cmdCancel.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.cmdCancel.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(28, Byte), Integer), CType(CType(23, Byte), Integer))
        Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdCancel.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.cmdCancel.FlatAppearance.BorderSize = 0
        Me.cmdCancel.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdCancel.Font = New System.Drawing.Font("Muli", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdCancel.ForeColor = System.Drawing.Color.White
        Me.cmdCancel.Location = New System.Drawing.Point(275, 265)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(75, 25)
        Me.cmdCancel.TabIndex = 3
        Me.cmdCancel.Text = "Cancel"
        Me.cmdCancel.UseMnemonic = False
        Me.cmdCancel.UseVisualStyleBackColor = False
        '
        'cmdSave
        '
        Me.cmdSave.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.cmdSave.BackColor = System.Drawing.Color.FromArgb(CType(CType(119, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(35, Byte), Integer))
        Me.cmdSave.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.cmdSave.FlatAppearance.BorderSize = 0
        Me.cmdSave.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdSave.Font = New System.Drawing.Font("Muli", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdSave.ForeColor = System.Drawing.Color.White
        Me.cmdSave.Location = New System.Drawing.Point(100, 265)
        Me.cmdSave.Name = "cmdSave"
        Me.cmdSave.Size = New System.Drawing.Size(75, 25)
        Me.cmdSave.TabIndex = 2
        Me.cmdSave.Text = "Save"
        Me.cmdSave.UseMnemonic = False
        Me.cmdSave.UseVisualStyleBackColor = False
        '
        'txtQuestion
        '
        Me.txtQuestion.Font = New System.Drawing.Font("Muli", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtQuestion.Location = New System.Drawing.Point(87, 24)
        Me.txtQuestion.MaxLength = 4000
        Me.txtQuestion.Name = "txtQuestion"
        Me.txtQuestion.Size = New System.Drawing.Size(283, 24)
        Me.txtQuestion.TabIndex = 3
        '
        'lblQuestionText
        '
        Me.lblQuestionText.AutoSize = True
        Me.lblQuestionText.Font = New System.Drawing.Font("Muli", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblQuestionText.Location = New System.Drawing.Point(5, 24)
        Me.lblQuestionText.Name = "lblQuestionText"
        Me.lblQuestionText.Size = New System.Drawing.Size(55, 16)
        Me.lblQuestionText.TabIndex = 2
        Me.lblQuestionText.Text = "Question"
        '
        'btnCustomOptionDelete
        '
        Me.btnCustomOptionDelete.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(28, Byte), Integer), CType(CType(23, Byte), Integer))
        Me.btnCustomOptionDelete.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.btnCustomOptionDelete.FlatAppearance.BorderSize = 0
        Me.btnCustomOptionDelete.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnCustomOptionDelete.Font = New System.Drawing.Font("Muli", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnCustomOptionDelete.ForeColor = System.Drawing.Color.White
        Me.btnCustomOptionDelete.Location = New System.Drawing.Point(240, 173)
        Me.btnCustomOptionDelete.Name = "btnCustomOptionDelete"
        Me.btnCustomOptionDelete.Size = New System.Drawing.Size(52, 20)
        Me.btnCustomOptionDelete.TabIndex = 7
        Me.btnCustomOptionDelete.Text = "Delete"
        Me.btnCustomOptionDelete.UseMnemonic = False
        Me.btnCustomOptionDelete.UseVisualStyleBackColor = False
        '
        'btnCustomOptionEdit
        '
        Me.btnCustomOptionEdit.BackColor = System.Drawing.Color.FromArgb(CType(CType(8, Byte), Integer), CType(CType(65, Byte), Integer), CType(CType(120, Byte), Integer))
        Me.btnCustomOptionEdit.FlatAppearance.BorderSize = 0
        Me.btnCustomOptionEdit.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnCustomOptionEdit.Font = New System.Drawing.Font("Muli", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnCustomOptionEdit.ForeColor = System.Drawing.Color.White
        Me.btnCustomOptionEdit.Location = New System.Drawing.Point(182, 173)
        Me.btnCustomOptionEdit.Name = "btnCustomOptionEdit"
        Me.btnCustomOptionEdit.Size = New System.Drawing.Size(52, 20)
        Me.btnCustomOptionEdit.TabIndex = 6
        Me.btnCustomOptionEdit.Text = "Edit"
        Me.btnCustomOptionEdit.UseMnemonic = False
        Me.btnCustomOptionEdit.UseVisualStyleBackColor = False
        '
        'btnCustomOptionNew
        '
        Me.btnCustomOptionNew.BackColor = System.Drawing.Color.FromArgb(CType(CType(119, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(35, Byte), Integer))
        Me.btnCustomOptionNew.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.btnCustomOptionNew.FlatAppearance.BorderSize = 0
        Me.btnCustomOptionNew.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnCustomOptionNew.Font = New System.Drawing.Font("Muli", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnCustomOptionNew.ForeColor = System.Drawing.Color.White
        Me.btnCustomOptionNew.Location = New System.Drawing.Point(124, 173)
        Me.btnCustomOptionNew.Name = "btnCustomOptionNew"
        Me.btnCustomOptionNew.Size = New System.Drawing.Size(52, 20)
        Me.btnCustomOptionNew.TabIndex = 5
        Me.btnCustomOptionNew.Text = "New"
        Me.btnCustomOptionNew.UseMnemonic = False
        Me.btnCustomOptionNew.UseVisualStyleBackColor = False
        '
        'lstOptions
        '
        Me.lstOptions.BackColor = System.Drawing.SystemColors.Window
        Me.lstOptions.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lstOptions.CheckBoxes = True
        Me.lstOptions.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.chCustomOptionDefault, Me.chCustomOptionName})
        Me.lstOptions.Font = New System.Drawing.Font("Muli", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lstOptions.FullRowSelect = True
        Me.lstOptions.HideSelection = False
        Me.lstOptions.Location = New System.Drawing.Point(106, 27)
        Me.lstOptions.MultiSelect = False
        Me.lstOptions.Name = "lstOptions"
        Me.lstOptions.OwnerDraw = True
        Me.lstOptions.Size = New System.Drawing.Size(206, 140)
        Me.lstOptions.TabIndex = 2
        Me.lstOptions.UseCompatibleStateImageBehavior = False
        Me.lstOptions.View = System.Windows.Forms.View.Details
        '
        'chCustomOptionDefault
        '
        Me.chCustomOptionDefault.Text = "Default"
        '
        'chCustomOptionName
        '
        Me.chCustomOptionName.Text = "Option Name"
        Me.chCustomOptionName.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.chCustomOptionName.Width = 135
        '
        'bwLoadQuestion
        '
        Me.bwLoadQuestion.WorkerReportsProgress = True
        Me.bwLoadQuestion.WorkerSupportsCancellation = True
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.249999!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(5, 8)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(79, 13)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "Custom Field"
        '
        'btnCustomOptionDown
        '
        Me.btnCustomOptionDown.BackColor = System.Drawing.Color.FromArgb(CType(CType(8, Byte), Integer), CType(CType(65, Byte), Integer), CType(CType(120, Byte), Integer))
        Me.btnCustomOptionDown.FlatAppearance.BorderSize = 0
        Me.btnCustomOptionDown.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnCustomOptionDown.Font = New System.Drawing.Font("Muli", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnCustomOptionDown.ForeColor = System.Drawing.Color.White
        Me.btnCustomOptionDown.Location = New System.Drawing.Point(315, 105)
        Me.btnCustomOptionDown.Name = "btnCustomOptionDown"
        Me.btnCustomOptionDown.Size = New System.Drawing.Size(52, 20)
        Me.btnCustomOptionDown.TabIndex = 4
        Me.btnCustomOptionDown.Text = "Down"
        Me.btnCustomOptionDown.UseVisualStyleBackColor = False
        '
        'btnCustomOptionUp
        '
        Me.btnCustomOptionUp.BackColor = System.Drawing.Color.FromArgb(CType(CType(8, Byte), Integer), CType(CType(65, Byte), Integer), CType(CType(120, Byte), Integer))
        Me.btnCustomOptionUp.FlatAppearance.BorderSize = 0
        Me.btnCustomOptionUp.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnCustomOptionUp.Font = New System.Drawing.Font("Muli", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnCustomOptionUp.ForeColor = System.Drawing.Color.White
        Me.btnCustomOptionUp.Location = New System.Drawing.Point(315, 78)
        Me.btnCustomOptionUp.Name = "btnCustomOptionUp"
        Me.btnCustomOptionUp.Size = New System.Drawing.Size(52, 20)
        Me.btnCustomOptionUp.TabIndex = 3
        Me.btnCustomOptionUp.Text = "Up"
        Me.btnCustomOptionUp.UseVisualStyleBackColor = False
        '
        'txtOptionCaption
        '
        Me.txtOptionCaption.Font = New System.Drawing.Font("Muli", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtOptionCaption.Location = New System.Drawing.Point(87, 8)
        Me.txtOptionCaption.MaxLength = 250
        Me.txtOptionCaption.Name = "txtOptionCaption"
        Me.txtOptionCaption.Size = New System.Drawing.Size(267, 24)
        Me.txtOptionCaption.TabIndex = 1
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Muli", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(5, 8)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(90, 16)
        Me.Label3.TabIndex = 0
        Me.Label3.Text = "Option Caption"
        '
        'lblDefaultValue
        '
        Me.lblDefaultValue.AutoSize = True
        Me.lblDefaultValue.Font = New System.Drawing.Font("Muli", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDefaultValue.Location = New System.Drawing.Point(5, 42)
        Me.lblDefaultValue.Name = "lblDefaultValue"
        Me.lblDefaultValue.Size = New System.Drawing.Size(79, 16)
        Me.lblDefaultValue.TabIndex = 4
        Me.lblDefaultValue.Text = "Default Value"
        '
        'pnlDefaultValue
        '
        Me.pnlDefaultValue.Font = New System.Drawing.Font("Muli", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.pnlDefaultValue.Location = New System.Drawing.Point(87, 42)
        Me.pnlDefaultValue.Name = "pnlDefaultValue"
        Me.pnlDefaultValue.Size = New System.Drawing.Size(119, 20)
        Me.pnlDefaultValue.TabIndex = 5
        '
        'lblTextAlignment
        '
        Me.lblTextAlignment.AutoSize = True
        Me.lblTextAlignment.Font = New System.Drawing.Font("Muli", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTextAlignment.Location = New System.Drawing.Point(5, 65)
        Me.lblTextAlignment.Name = "lblTextAlignment"
        Me.lblTextAlignment.Size = New System.Drawing.Size(87, 16)
        Me.lblTextAlignment.TabIndex = 8
        Me.lblTextAlignment.Text = "Text Alignment"
        Me.lblTextAlignment.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'bwLoadFile
        '
        Me.bwLoadFile.WorkerReportsProgress = True
        Me.bwLoadFile.WorkerSupportsCancellation = True
        '
        'ofdFileUpload
        '
        Me.ofdFileUpload.Title = "Upload File"
        '
        'sfdFileDownload
        '
        Me.sfdFileDownload.Title = "Download File"
        '
        'btnOpenManageTranslations
        '
        Me.btnOpenManageTranslations.BackColor = System.Drawing.Color.FromArgb(CType(CType(8, Byte), Integer), CType(CType(65, Byte), Integer), CType(CType(120, Byte), Integer))
        Me.btnOpenManageTranslations.FlatAppearance.BorderSize = 0
        Me.btnOpenManageTranslations.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnOpenManageTranslations.Font = New System.Drawing.Font("Muli", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnOpenManageTranslations.ForeColor = System.Drawing.Color.White
        Me.btnOpenManageTranslations.Location = New System.Drawing.Point(210, 39)
        Me.btnOpenManageTranslations.Name = "btnOpenManageTranslations"
        Me.btnOpenManageTranslations.Size = New System.Drawing.Size(76, 15)
        Me.btnOpenManageTranslations.TabIndex = 6
        Me.btnOpenManageTranslations.Text = "Translations"
        Me.btnOpenManageTranslations.UseVisualStyleBackColor = False
        '
        'btnDecisions
        '
        Me.btnDecisions.BackColor = System.Drawing.Color.FromArgb(CType(CType(8, Byte), Integer), CType(CType(65, Byte), Integer), CType(CType(120, Byte), Integer))
        Me.btnDecisions.FlatAppearance.BorderSize = 0
        Me.btnDecisions.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnDecisions.Font = New System.Drawing.Font("Muli", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnDecisions.ForeColor = System.Drawing.Color.White
        Me.btnDecisions.Location = New System.Drawing.Point(292, 39)
        Me.btnDecisions.Name = "btnDecisions"
        Me.btnDecisions.Size = New System.Drawing.Size(76, 15)
        Me.btnDecisions.TabIndex = 7
        Me.btnDecisions.Text = "Decisions"
        Me.btnDecisions.UseVisualStyleBackColor = False
        '
        'tcQuestionTypes
        '
        Me.tcQuestionTypes.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.tcQuestionTypes.Controls.Add(Me.tpGeneral)
        Me.tcQuestionTypes.Controls.Add(Me.tpAgreement)
        Me.tcQuestionTypes.Controls.Add(Me.tpCamera)
        Me.tcQuestionTypes.Controls.Add(Me.tpContactName)
        Me.tcQuestionTypes.Controls.Add(Me.tpCompany)
        Me.tcQuestionTypes.Controls.Add(Me.tpCustomOptions)
        Me.tcQuestionTypes.Controls.Add(Me.tpHereToSee)
        Me.tcQuestionTypes.Controls.Add(Me.tpSignature)
        Me.tcQuestionTypes.Controls.Add(Me.tpVideo)
        Me.tcQuestionTypes.Controls.Add(Me.tpWebViewer)
        Me.tcQuestionTypes.Font = New System.Drawing.Font("Muli", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tcQuestionTypes.Location = New System.Drawing.Point(10, 22)
        Me.tcQuestionTypes.Name = "tcQuestionTypes"
        Me.tcQuestionTypes.SelectedIndex = 0
        Me.tcQuestionTypes.Size = New System.Drawing.Size(430, 225)
        Me.tcQuestionTypes.TabIndex = 0
        '
        'tpGeneral
        '
        Me.tpGeneral.AutoScroll = True
        Me.tpGeneral.Controls.Add(Me.intDaysToSkip)
        Me.tpGeneral.Controls.Add(Me.btnDecisions)
        Me.tpGeneral.Controls.Add(Me.btnOpenManageTranslations)
        Me.tpGeneral.Controls.Add(Me.chkAutoProceed)
        Me.tpGeneral.Controls.Add(Me.chkRequireTemperature)
        Me.tpGeneral.Controls.Add(Me.chkHideOnPrereg)
        Me.tpGeneral.Controls.Add(Me.chkRequireOnPrereg)
        Me.tpGeneral.Controls.Add(Me.chkRenewAnswerAfter)
        Me.tpGeneral.Controls.Add(Me.chkShowToFirstPreReg)
        Me.tpGeneral.Controls.Add(Me.lblHrs)
        Me.tpGeneral.Controls.Add(Me.intHoursToSkip)
        Me.tpGeneral.Controls.Add(Me.cmbTextAlignment)
        Me.tpGeneral.Controls.Add(Me.Label2)
        Me.tpGeneral.Controls.Add(Me.chkSkipAnswered)
        Me.tpGeneral.Controls.Add(Me.lblTextAlignment)
        Me.tpGeneral.Controls.Add(Me.lblQuestionText)
        Me.tpGeneral.Controls.Add(Me.chkAutoPopulate)
        Me.tpGeneral.Controls.Add(Me.txtQuestion)
        Me.tpGeneral.Controls.Add(Me.cmbCustomFields)
        Me.tpGeneral.Controls.Add(Me.lblDefaultValue)
        Me.tpGeneral.Controls.Add(Me.pnlDefaultValue)
        Me.tpGeneral.Controls.Add(Me.chkShow)
        Me.tpGeneral.Controls.Add(Me.chkRequired)
        Me.tpGeneral.Controls.Add(Me.lblDays)
        Me.tpGeneral.Location = New System.Drawing.Point(4, 25)
        Me.tpGeneral.Name = "tpGeneral"
        Me.tpGeneral.Padding = New System.Windows.Forms.Padding(3)
        Me.tpGeneral.Size = New System.Drawing.Size(422, 196)
        Me.tpGeneral.TabIndex = 0
        Me.tpGeneral.Text = "General"
        Me.tpGeneral.UseVisualStyleBackColor = True
        '
        'intDaysToSkip
        '
        Me.intDaysToSkip.Font = New System.Drawing.Font("Muli", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.intDaysToSkip.Location = New System.Drawing.Point(272, 133)
        Me.intDaysToSkip.Maximum = New Decimal(New Integer() {9999, 0, 0, 0})
        Me.intDaysToSkip.Name = "intDaysToSkip"
        Me.intDaysToSkip.Size = New System.Drawing.Size(33, 24)
        Me.intDaysToSkip.TabIndex = 16
        Me.intDaysToSkip.ThousandsSeparator = True
        '
        'chkAutoProceed
        '
        Me.chkAutoProceed.AutoSize = True
        Me.chkAutoProceed.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.chkAutoProceed.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.chkAutoProceed.Checked = False
        Me.chkAutoProceed.Font = New System.Drawing.Font("Muli", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkAutoProceed.Location = New System.Drawing.Point(6, 181)
        Me.chkAutoProceed.Margin = New System.Windows.Forms.Padding(0)
        Me.chkAutoProceed.MaximumSize = New System.Drawing.Size(225, 24)
        Me.chkAutoProceed.MinimumSize = New System.Drawing.Size(96, 12)
        Me.chkAutoProceed.Name = "chkAutoProceed"
        Me.chkAutoProceed.Size = New System.Drawing.Size(225, 17)
        Me.chkAutoProceed.TabIndex = 18
        Me.chkAutoProceed.Text = "Auto Proceed When Option Selected"
        '
        'chkRequireTemperature
        '
        Me.chkRequireTemperature.AutoSize = True
        Me.chkRequireTemperature.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.chkRequireTemperature.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.chkRequireTemperature.Checked = False
        Me.chkRequireTemperature.Font = New System.Drawing.Font("Muli", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkRequireTemperature.Location = New System.Drawing.Point(6, 198)
        Me.chkRequireTemperature.Margin = New System.Windows.Forms.Padding(0)
        Me.chkRequireTemperature.MaximumSize = New System.Drawing.Size(225, 24)
        Me.chkRequireTemperature.MinimumSize = New System.Drawing.Size(96, 12)
        Me.chkRequireTemperature.Name = "chkRequireTemperature"
        Me.chkRequireTemperature.Size = New System.Drawing.Size(161, 17)
        Me.chkRequireTemperature.TabIndex = 22
        Me.chkRequireTemperature.Text = "Require Temperature"
        Me.chkRequireTemperature.Visible = False
        '
        'chkHideOnPrereg
        '
        Me.chkHideOnPrereg.AutoSize = True
        Me.chkHideOnPrereg.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.chkHideOnPrereg.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.chkHideOnPrereg.Checked = False
        Me.chkHideOnPrereg.Font = New System.Drawing.Font("Muli", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkHideOnPrereg.Location = New System.Drawing.Point(6, 148)
        Me.chkHideOnPrereg.Margin = New System.Windows.Forms.Padding(0)
        Me.chkHideOnPrereg.MaximumSize = New System.Drawing.Size(225, 24)
        Me.chkHideOnPrereg.MinimumSize = New System.Drawing.Size(96, 12)
        Me.chkHideOnPrereg.Name = "chkHideOnPrereg"
        Me.chkHideOnPrereg.Size = New System.Drawing.Size(173, 17)
        Me.chkHideOnPrereg.TabIndex = 23
        Me.chkHideOnPrereg.Text = "Hide on Preregistration"
        '
        'chkRequireOnPrereg
        '
        Me.chkRequireOnPrereg.AutoSize = True
        Me.chkRequireOnPrereg.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.chkRequireOnPrereg.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.chkRequireOnPrereg.Checked = False
        Me.chkRequireOnPrereg.Font = New System.Drawing.Font("Muli", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkRequireOnPrereg.Location = New System.Drawing.Point(6, 164)
        Me.chkRequireOnPrereg.Margin = New System.Windows.Forms.Padding(0)
        Me.chkRequireOnPrereg.MaximumSize = New System.Drawing.Size(225, 24)
        Me.chkRequireOnPrereg.MinimumSize = New System.Drawing.Size(96, 12)
        Me.chkRequireOnPrereg.Name = "chkRequireOnPrereg"
        Me.chkRequireOnPrereg.Size = New System.Drawing.Size(189, 17)
        Me.chkRequireOnPrereg.TabIndex = 24
        Me.chkRequireOnPrereg.Text = "Require on Preregistration"
        '
        'chkRenewAnswerAfter
        '
        Me.chkRenewAnswerAfter.AutoSize = True
        Me.chkRenewAnswerAfter.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.chkRenewAnswerAfter.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.chkRenewAnswerAfter.Checked = False
        Me.chkRenewAnswerAfter.Font = New System.Drawing.Font("Muli", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkRenewAnswerAfter.Location = New System.Drawing.Point(126, 132)
        Me.chkRenewAnswerAfter.Margin = New System.Windows.Forms.Padding(0)
        Me.chkRenewAnswerAfter.MaximumSize = New System.Drawing.Size(225, 24)
        Me.chkRenewAnswerAfter.MinimumSize = New System.Drawing.Size(96, 12)
        Me.chkRenewAnswerAfter.Name = "chkRenewAnswerAfter"
        Me.chkRenewAnswerAfter.Size = New System.Drawing.Size(151, 17)
        Me.chkRenewAnswerAfter.TabIndex = 21
        Me.chkRenewAnswerAfter.Text = "If Answered Within"
        '
        'chkShowToFirstPreReg
        '
        Me.chkShowToFirstPreReg.AutoSize = True
        Me.chkShowToFirstPreReg.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.chkShowToFirstPreReg.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.chkShowToFirstPreReg.Checked = False
        Me.chkShowToFirstPreReg.Font = New System.Drawing.Font("Muli", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkShowToFirstPreReg.Location = New System.Drawing.Point(126, 116)
        Me.chkShowToFirstPreReg.Margin = New System.Windows.Forms.Padding(0)
        Me.chkShowToFirstPreReg.MaximumSize = New System.Drawing.Size(225, 24)
        Me.chkShowToFirstPreReg.MinimumSize = New System.Drawing.Size(96, 12)
        Me.chkShowToFirstPreReg.Name = "chkShowToFirstPreReg"
        Me.chkShowToFirstPreReg.Size = New System.Drawing.Size(215, 17)
        Me.chkShowToFirstPreReg.TabIndex = 20
        Me.chkShowToFirstPreReg.Text = "Except First Pre-Registered Visit"
        '
        'lblHrs
        '
        Me.lblHrs.AutoSize = True
        Me.lblHrs.Font = New System.Drawing.Font("Muli", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblHrs.Location = New System.Drawing.Point(373, 133)
        Me.lblHrs.MaximumSize = New System.Drawing.Size(100, 100)
        Me.lblHrs.Name = "lblHrs"
        Me.lblHrs.Size = New System.Drawing.Size(38, 16)
        Me.lblHrs.TabIndex = 19
        Me.lblHrs.Text = "Hours"
        Me.lblHrs.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'intHoursToSkip
        '
        Me.intHoursToSkip.Font = New System.Drawing.Font("Muli", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.intHoursToSkip.Location = New System.Drawing.Point(338, 133)
        Me.intHoursToSkip.Maximum = New Decimal(New Integer() {999, 0, 0, 0})
        Me.intHoursToSkip.Name = "intHoursToSkip"
        Me.intHoursToSkip.Size = New System.Drawing.Size(33, 24)
        Me.intHoursToSkip.TabIndex = 17
        '
        'cmbTextAlignment
        '
        Me.cmbTextAlignment.BorderItemColor = System.Drawing.SystemColors.Window
        Me.cmbTextAlignment.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cmbTextAlignment.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbTextAlignment.Font = New System.Drawing.Font("Muli", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbTextAlignment.Location = New System.Drawing.Point(87, 65)
        Me.cmbTextAlignment.Name = "cmbTextAlignment"
        Me.cmbTextAlignment.SelectedItemName = Nothing
        Me.cmbTextAlignment.SelectedItemTag = Nothing
        Me.cmbTextAlignment.Size = New System.Drawing.Size(146, 25)
        Me.cmbTextAlignment.TabIndex = 9
        '
        'chkSkipAnswered
        '
        Me.chkSkipAnswered.AutoSize = True
        Me.chkSkipAnswered.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.chkSkipAnswered.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.chkSkipAnswered.Checked = False
        Me.chkSkipAnswered.Font = New System.Drawing.Font("Muli", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkSkipAnswered.Location = New System.Drawing.Point(106, 100)
        Me.chkSkipAnswered.Margin = New System.Windows.Forms.Padding(0)
        Me.chkSkipAnswered.MaximumSize = New System.Drawing.Size(225, 24)
        Me.chkSkipAnswered.MinimumSize = New System.Drawing.Size(96, 12)
        Me.chkSkipAnswered.Name = "chkSkipAnswered"
        Me.chkSkipAnswered.Size = New System.Drawing.Size(186, 17)
        Me.chkSkipAnswered.TabIndex = 13
        Me.chkSkipAnswered.Text = "Skip Previously Answered"
        '
        'chkAutoPopulate
        '
        Me.chkAutoPopulate.AutoSize = True
        Me.chkAutoPopulate.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.chkAutoPopulate.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.chkAutoPopulate.Checked = False
        Me.chkAutoPopulate.Font = New System.Drawing.Font("Muli", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkAutoPopulate.Location = New System.Drawing.Point(106, 85)
        Me.chkAutoPopulate.Margin = New System.Windows.Forms.Padding(0)
        Me.chkAutoPopulate.MaximumSize = New System.Drawing.Size(225, 24)
        Me.chkAutoPopulate.MinimumSize = New System.Drawing.Size(96, 12)
        Me.chkAutoPopulate.Name = "chkAutoPopulate"
        Me.chkAutoPopulate.Size = New System.Drawing.Size(210, 17)
        Me.chkAutoPopulate.TabIndex = 12
        Me.chkAutoPopulate.Text = "Auto Populate on Repeat Visit"
        '
        'cmbCustomFields
        '
        Me.cmbCustomFields.BorderItemColor = System.Drawing.SystemColors.Window
        Me.cmbCustomFields.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cmbCustomFields.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbCustomFields.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.249999!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbCustomFields.Location = New System.Drawing.Point(87, 8)
        Me.cmbCustomFields.Name = "cmbCustomFields"
        Me.cmbCustomFields.SelectedItemName = Nothing
        Me.cmbCustomFields.SelectedItemTag = Nothing
        Me.cmbCustomFields.Size = New System.Drawing.Size(283, 21)
        Me.cmbCustomFields.TabIndex = 1
        '
        'chkShow
        '
        Me.chkShow.AutoSize = True
        Me.chkShow.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.chkShow.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.chkShow.Checked = False
        Me.chkShow.Font = New System.Drawing.Font("Muli", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkShow.Location = New System.Drawing.Point(6, 85)
        Me.chkShow.Margin = New System.Windows.Forms.Padding(0)
        Me.chkShow.MaximumSize = New System.Drawing.Size(225, 24)
        Me.chkShow.MinimumSize = New System.Drawing.Size(96, 12)
        Me.chkShow.Name = "chkShow"
        Me.chkShow.Size = New System.Drawing.Size(96, 17)
        Me.chkShow.TabIndex = 10
        Me.chkShow.Text = "Show"
        '
        'chkRequired
        '
        Me.chkRequired.AutoSize = True
        Me.chkRequired.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.chkRequired.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.chkRequired.Checked = False
        Me.chkRequired.Font = New System.Drawing.Font("Muli", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkRequired.Location = New System.Drawing.Point(6, 100)
        Me.chkRequired.Margin = New System.Windows.Forms.Padding(0)
        Me.chkRequired.MaximumSize = New System.Drawing.Size(225, 24)
        Me.chkRequired.MinimumSize = New System.Drawing.Size(96, 12)
        Me.chkRequired.Name = "chkRequired"
        Me.chkRequired.Size = New System.Drawing.Size(98, 17)
        Me.chkRequired.TabIndex = 11
        Me.chkRequired.Text = "Required"
        '
        'lblDays
        '
        Me.lblDays.AutoSize = True
        Me.lblDays.Font = New System.Drawing.Font("Muli", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDays.Location = New System.Drawing.Point(308, 133)
        Me.lblDays.Name = "lblDays"
        Me.lblDays.Size = New System.Drawing.Size(33, 16)
        Me.lblDays.TabIndex = 18
        Me.lblDays.Text = "Days"
        Me.lblDays.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'tpAgreement
        '
        Me.tpAgreement.Controls.Add(Me.lblAgreement)
        Me.tpAgreement.Controls.Add(Me.txtAgreement)
        Me.tpAgreement.Controls.Add(Me.btnAgreementUpload)
        Me.tpAgreement.Controls.Add(Me.btnAgreementDownload)
        Me.tpAgreement.Controls.Add(Me.lblIfAccepted)
        Me.tpAgreement.Controls.Add(Me.cmbFileAcceptedOptions)
        Me.tpAgreement.Controls.Add(Me.btnAgreementDelete)
        Me.tpAgreement.Location = New System.Drawing.Point(4, 25)
        Me.tpAgreement.Name = "tpAgreement"
        Me.tpAgreement.Size = New System.Drawing.Size(422, 196)
        Me.tpAgreement.TabIndex = 9
        Me.tpAgreement.Text = "Agreement"
        Me.tpAgreement.UseVisualStyleBackColor = True
        '
        'lblAgreement
        '
        Me.lblAgreement.AutoSize = True
        Me.lblAgreement.Font = New System.Drawing.Font("Muli", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAgreement.Location = New System.Drawing.Point(5, 8)
        Me.lblAgreement.Name = "lblAgreement"
        Me.lblAgreement.Size = New System.Drawing.Size(65, 16)
        Me.lblAgreement.TabIndex = 0
        Me.lblAgreement.Text = "Agreement"
        '
        'txtAgreement
        '
        Me.txtAgreement.BackColor = System.Drawing.SystemColors.Window
        Me.txtAgreement.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtAgreement.Font = New System.Drawing.Font("Muli", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtAgreement.Location = New System.Drawing.Point(75, 8)
        Me.txtAgreement.Name = "txtAgreement"
        Me.txtAgreement.ReadOnly = True
        Me.txtAgreement.Size = New System.Drawing.Size(298, 24)
        Me.txtAgreement.TabIndex = 1
        '
        'btnAgreementUpload
        '
        Me.btnAgreementUpload.BackColor = System.Drawing.Color.FromArgb(CType(CType(119, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(35, Byte), Integer))
        Me.btnAgreementUpload.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.btnAgreementUpload.FlatAppearance.BorderSize = 0
        Me.btnAgreementUpload.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnAgreementUpload.Font = New System.Drawing.Font("Muli", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnAgreementUpload.ForeColor = System.Drawing.Color.White
        Me.btnAgreementUpload.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnAgreementUpload.Location = New System.Drawing.Point(155, 24)
        Me.btnAgreementUpload.Name = "btnAgreementUpload"
        Me.btnAgreementUpload.Size = New System.Drawing.Size(75, 15)
        Me.btnAgreementUpload.TabIndex = 3
        Me.btnAgreementUpload.Text = "Upload"
        Me.btnAgreementUpload.UseMnemonic = False
        Me.btnAgreementUpload.UseVisualStyleBackColor = False
        '
        'btnAgreementDownload
        '
        Me.btnAgreementDownload.BackColor = System.Drawing.Color.FromArgb(CType(CType(8, Byte), Integer), CType(CType(65, Byte), Integer), CType(CType(120, Byte), Integer))
        Me.btnAgreementDownload.FlatAppearance.BorderSize = 0
        Me.btnAgreementDownload.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnAgreementDownload.Font = New System.Drawing.Font("Muli", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnAgreementDownload.ForeColor = System.Drawing.Color.White
        Me.btnAgreementDownload.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnAgreementDownload.Location = New System.Drawing.Point(75, 24)
        Me.btnAgreementDownload.Name = "btnAgreementDownload"
        Me.btnAgreementDownload.Size = New System.Drawing.Size(75, 15)
        Me.btnAgreementDownload.TabIndex = 2
        Me.btnAgreementDownload.Text = "Download"
        Me.btnAgreementDownload.UseMnemonic = False
        Me.btnAgreementDownload.UseVisualStyleBackColor = False
        '
        'lblIfAccepted
        '
        Me.lblIfAccepted.AutoSize = True
        Me.lblIfAccepted.Font = New System.Drawing.Font("Muli", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblIfAccepted.Location = New System.Drawing.Point(5, 55)
        Me.lblIfAccepted.Name = "lblIfAccepted"
        Me.lblIfAccepted.Size = New System.Drawing.Size(67, 16)
        Me.lblIfAccepted.TabIndex = 5
        Me.lblIfAccepted.Text = "If Accepted"
        '
        'cmbFileAcceptedOptions
        '
        Me.cmbFileAcceptedOptions.BorderItemColor = System.Drawing.SystemColors.Window
        Me.cmbFileAcceptedOptions.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cmbFileAcceptedOptions.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbFileAcceptedOptions.Font = New System.Drawing.Font("Muli", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbFileAcceptedOptions.FormattingEnabled = True
        Me.cmbFileAcceptedOptions.Location = New System.Drawing.Point(75, 55)
        Me.cmbFileAcceptedOptions.Name = "cmbFileAcceptedOptions"
        Me.cmbFileAcceptedOptions.SelectedItemName = Nothing
        Me.cmbFileAcceptedOptions.SelectedItemTag = Nothing
        Me.cmbFileAcceptedOptions.Size = New System.Drawing.Size(120, 25)
        Me.cmbFileAcceptedOptions.TabIndex = 6
        '
        'btnAgreementDelete
        '
        Me.btnAgreementDelete.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(28, Byte), Integer), CType(CType(23, Byte), Integer))
        Me.btnAgreementDelete.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.btnAgreementDelete.FlatAppearance.BorderSize = 0
        Me.btnAgreementDelete.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnAgreementDelete.Font = New System.Drawing.Font("Muli", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnAgreementDelete.ForeColor = System.Drawing.Color.White
        Me.btnAgreementDelete.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnAgreementDelete.Location = New System.Drawing.Point(235, 24)
        Me.btnAgreementDelete.Name = "btnAgreementDelete"
        Me.btnAgreementDelete.Size = New System.Drawing.Size(75, 15)
        Me.btnAgreementDelete.TabIndex = 4
        Me.btnAgreementDelete.Text = "Delete File"
        Me.btnAgreementDelete.UseMnemonic = False
        Me.btnAgreementDelete.UseVisualStyleBackColor = False
        '
        'tpCamera
        '
        Me.tpCamera.Controls.Add(Me.cmbGuestPictureExistOptions)
        Me.tpCamera.Controls.Add(Me.numPictureCountdown)
        Me.tpCamera.Controls.Add(Me.lblGuestPictureExists)
        Me.tpCamera.Controls.Add(Me.chkEnablePictureCountdown)
        Me.tpCamera.Location = New System.Drawing.Point(4, 25)
        Me.tpCamera.Name = "tpCamera"
        Me.tpCamera.Size = New System.Drawing.Size(422, 196)
        Me.tpCamera.TabIndex = 4
        Me.tpCamera.Text = "Camera"
        Me.tpCamera.UseVisualStyleBackColor = True
        '
        'cmbGuestPictureExistOptions
        '
        Me.cmbGuestPictureExistOptions.BorderItemColor = System.Drawing.SystemColors.Window
        Me.cmbGuestPictureExistOptions.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cmbGuestPictureExistOptions.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbGuestPictureExistOptions.Font = New System.Drawing.Font("Muli", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbGuestPictureExistOptions.FormattingEnabled = True
        Me.cmbGuestPictureExistOptions.Location = New System.Drawing.Point(145, 34)
        Me.cmbGuestPictureExistOptions.Name = "cmbGuestPictureExistOptions"
        Me.cmbGuestPictureExistOptions.SelectedItemName = Nothing
        Me.cmbGuestPictureExistOptions.SelectedItemTag = Nothing
        Me.cmbGuestPictureExistOptions.Size = New System.Drawing.Size(109, 25)
        Me.cmbGuestPictureExistOptions.TabIndex = 3
        '
        'numPictureCountdown
        '
        Me.numPictureCountdown.Font = New System.Drawing.Font("Muli", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.numPictureCountdown.Location = New System.Drawing.Point(202, 6)
        Me.numPictureCountdown.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.numPictureCountdown.Name = "numPictureCountdown"
        Me.numPictureCountdown.Size = New System.Drawing.Size(37, 24)
        Me.numPictureCountdown.TabIndex = 1
        Me.numPictureCountdown.Value = New Decimal(New Integer() {5, 0, 0, 0})
        '
        'lblGuestPictureExists
        '
        Me.lblGuestPictureExists.AutoSize = True
        Me.lblGuestPictureExists.Font = New System.Drawing.Font("Muli", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblGuestPictureExists.Location = New System.Drawing.Point(52, 34)
        Me.lblGuestPictureExists.Name = "lblGuestPictureExists"
        Me.lblGuestPictureExists.Size = New System.Drawing.Size(86, 16)
        Me.lblGuestPictureExists.TabIndex = 2
        Me.lblGuestPictureExists.Text = "If Picture Exists"
        Me.lblGuestPictureExists.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'chkEnablePictureCountdown
        '
        Me.chkEnablePictureCountdown.AutoSize = True
        Me.chkEnablePictureCountdown.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.chkEnablePictureCountdown.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.chkEnablePictureCountdown.Checked = False
        Me.chkEnablePictureCountdown.Font = New System.Drawing.Font("Muli", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkEnablePictureCountdown.Location = New System.Drawing.Point(6, 6)
        Me.chkEnablePictureCountdown.Margin = New System.Windows.Forms.Padding(0)
        Me.chkEnablePictureCountdown.MaximumSize = New System.Drawing.Size(225, 24)
        Me.chkEnablePictureCountdown.MinimumSize = New System.Drawing.Size(96, 12)
        Me.chkEnablePictureCountdown.Name = "chkEnablePictureCountdown"
        Me.chkEnablePictureCountdown.Size = New System.Drawing.Size(192, 17)
        Me.chkEnablePictureCountdown.TabIndex = 0
        Me.chkEnablePictureCountdown.Text = "Enable Picture Countdown"
        '
        'tpContactName
        '
        Me.tpContactName.Controls.Add(Me.chkNameSearchEnabled)
        Me.tpContactName.Controls.Add(Me.chkSplitNameField)
        Me.tpContactName.Location = New System.Drawing.Point(4, 25)
        Me.tpContactName.Name = "tpContactName"
        Me.tpContactName.Size = New System.Drawing.Size(422, 196)
        Me.tpContactName.TabIndex = 7
        Me.tpContactName.Text = "Visitor Name"
        Me.tpContactName.UseVisualStyleBackColor = True
        '
        'chkNameSearchEnabled
        '
        Me.chkNameSearchEnabled.AutoSize = True
        Me.chkNameSearchEnabled.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.chkNameSearchEnabled.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.chkNameSearchEnabled.Checked = False
        Me.chkNameSearchEnabled.Font = New System.Drawing.Font("Muli", 8.0!)
        Me.chkNameSearchEnabled.Location = New System.Drawing.Point(6, 6)
        Me.chkNameSearchEnabled.Margin = New System.Windows.Forms.Padding(0)
        Me.chkNameSearchEnabled.MaximumSize = New System.Drawing.Size(225, 24)
        Me.chkNameSearchEnabled.MinimumSize = New System.Drawing.Size(96, 12)
        Me.chkNameSearchEnabled.Name = "chkNameSearchEnabled"
        Me.chkNameSearchEnabled.Size = New System.Drawing.Size(225, 17)
        Me.chkNameSearchEnabled.TabIndex = 0
        Me.chkNameSearchEnabled.Text = "Enable Name Search Type Ahead"
        '
        'chkSplitNameField
        '
        Me.chkSplitNameField.AutoSize = True
        Me.chkSplitNameField.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.chkSplitNameField.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.chkSplitNameField.Checked = False
        Me.chkSplitNameField.Font = New System.Drawing.Font("Muli", 8.0!)
        Me.chkSplitNameField.Location = New System.Drawing.Point(6, 20)
        Me.chkSplitNameField.Margin = New System.Windows.Forms.Padding(0)
        Me.chkSplitNameField.MaximumSize = New System.Drawing.Size(225, 24)
        Me.chkSplitNameField.MinimumSize = New System.Drawing.Size(96, 12)
        Me.chkSplitNameField.Name = "chkSplitNameField"
        Me.chkSplitNameField.Size = New System.Drawing.Size(140, 17)
        Me.chkSplitNameField.TabIndex = 1
        Me.chkSplitNameField.Text = "Split Name Entry"
        '
        'tpCompany
        '
        Me.tpCompany.Controls.Add(Me.chkCompanySearchEnabled)
        Me.tpCompany.Location = New System.Drawing.Point(4, 25)
        Me.tpCompany.Name = "tpCompany"
        Me.tpCompany.Size = New System.Drawing.Size(422, 196)
        Me.tpCompany.TabIndex = 10
        Me.tpCompany.Text = "Company"
        Me.tpCompany.UseVisualStyleBackColor = True
        '
        'chkCompanySearchEnabled
        '
        Me.chkCompanySearchEnabled.AutoSize = True
        Me.chkCompanySearchEnabled.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.chkCompanySearchEnabled.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.chkCompanySearchEnabled.Checked = False
        Me.chkCompanySearchEnabled.Font = New System.Drawing.Font("Muli", 8.0!)
        Me.chkCompanySearchEnabled.Location = New System.Drawing.Point(6, 6)
        Me.chkCompanySearchEnabled.Margin = New System.Windows.Forms.Padding(0)
        Me.chkCompanySearchEnabled.MaximumSize = New System.Drawing.Size(225, 24)
        Me.chkCompanySearchEnabled.MinimumSize = New System.Drawing.Size(96, 12)
        Me.chkCompanySearchEnabled.Name = "chkCompanySearchEnabled"
        Me.chkCompanySearchEnabled.Size = New System.Drawing.Size(225, 17)
        Me.chkCompanySearchEnabled.TabIndex = 1
        Me.chkCompanySearchEnabled.Text = "Enable Company Search Type Ahead"
        '
        'tpCustomOptions
        '
        Me.tpCustomOptions.Controls.Add(Me.Label3)
        Me.tpCustomOptions.Controls.Add(Me.btnCustomOptionUp)
        Me.tpCustomOptions.Controls.Add(Me.txtOptionCaption)
        Me.tpCustomOptions.Controls.Add(Me.btnCustomOptionEdit)
        Me.tpCustomOptions.Controls.Add(Me.btnCustomOptionDown)
        Me.tpCustomOptions.Controls.Add(Me.btnCustomOptionDelete)
        Me.tpCustomOptions.Controls.Add(Me.lstOptions)
        Me.tpCustomOptions.Controls.Add(Me.btnCustomOptionNew)
        Me.tpCustomOptions.Location = New System.Drawing.Point(4, 25)
        Me.tpCustomOptions.Name = "tpCustomOptions"
        Me.tpCustomOptions.Padding = New System.Windows.Forms.Padding(3)
        Me.tpCustomOptions.Size = New System.Drawing.Size(422, 196)
        Me.tpCustomOptions.TabIndex = 1
        Me.tpCustomOptions.Text = "Custom Options"
        Me.tpCustomOptions.UseVisualStyleBackColor = True
        '
        'tpHereToSee
        '
        Me.tpHereToSee.Controls.Add(Me.lblHostProfiles)
        Me.tpHereToSee.Controls.Add(Me.btnHereToSeeProfileEdit)
        Me.tpHereToSee.Controls.Add(Me.btnHereToSeeProfileClone)
        Me.tpHereToSee.Controls.Add(Me.btnHereToSeeProfileDelete)
        Me.tpHereToSee.Controls.Add(Me.btnHereToSeeProfileNew)
        Me.tpHereToSee.Controls.Add(Me.lstHereToSeeProfiles)
        Me.tpHereToSee.Location = New System.Drawing.Point(4, 25)
        Me.tpHereToSee.Name = "tpHereToSee"
        Me.tpHereToSee.Size = New System.Drawing.Size(422, 196)
        Me.tpHereToSee.TabIndex = 8
        Me.tpHereToSee.Text = "Here to See"
        Me.tpHereToSee.UseVisualStyleBackColor = True
        '
        'lblHostProfiles
        '
        Me.lblHostProfiles.AutoSize = True
        Me.lblHostProfiles.Font = New System.Drawing.Font("Muli", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblHostProfiles.Location = New System.Drawing.Point(6, 12)
        Me.lblHostProfiles.Name = "lblHostProfiles"
        Me.lblHostProfiles.Size = New System.Drawing.Size(76, 16)
        Me.lblHostProfiles.TabIndex = 5
        Me.lblHostProfiles.Text = "Host Profiles:"
        '
        'btnHereToSeeProfileEdit
        '
        Me.btnHereToSeeProfileEdit.BackColor = System.Drawing.Color.FromArgb(CType(CType(8, Byte), Integer), CType(CType(65, Byte), Integer), CType(CType(120, Byte), Integer))
        Me.btnHereToSeeProfileEdit.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.btnHereToSeeProfileEdit.FlatAppearance.BorderSize = 0
        Me.btnHereToSeeProfileEdit.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnHereToSeeProfileEdit.Font = New System.Drawing.Font("Muli", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnHereToSeeProfileEdit.ForeColor = System.Drawing.Color.White
        Me.btnHereToSeeProfileEdit.Location = New System.Drawing.Point(254, 6)
        Me.btnHereToSeeProfileEdit.Name = "btnHereToSeeProfileEdit"
        Me.btnHereToSeeProfileEdit.Size = New System.Drawing.Size(52, 20)
        Me.btnHereToSeeProfileEdit.TabIndex = 2
        Me.btnHereToSeeProfileEdit.Text = "Edit"
        Me.btnHereToSeeProfileEdit.UseMnemonic = False
        Me.btnHereToSeeProfileEdit.UseVisualStyleBackColor = False
        '
        'btnHereToSeeProfileClone
        '
        Me.btnHereToSeeProfileClone.BackColor = System.Drawing.Color.FromArgb(CType(CType(119, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(35, Byte), Integer))
        Me.btnHereToSeeProfileClone.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.btnHereToSeeProfileClone.FlatAppearance.BorderSize = 0
        Me.btnHereToSeeProfileClone.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnHereToSeeProfileClone.Font = New System.Drawing.Font("Muli", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnHereToSeeProfileClone.ForeColor = System.Drawing.Color.White
        Me.btnHereToSeeProfileClone.Location = New System.Drawing.Point(370, 6)
        Me.btnHereToSeeProfileClone.Name = "btnHereToSeeProfileClone"
        Me.btnHereToSeeProfileClone.Size = New System.Drawing.Size(52, 20)
        Me.btnHereToSeeProfileClone.TabIndex = 4
        Me.btnHereToSeeProfileClone.Text = "Clone"
        Me.btnHereToSeeProfileClone.UseMnemonic = False
        Me.btnHereToSeeProfileClone.UseVisualStyleBackColor = False
        '
        'btnHereToSeeProfileDelete
        '
        Me.btnHereToSeeProfileDelete.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(28, Byte), Integer), CType(CType(23, Byte), Integer))
        Me.btnHereToSeeProfileDelete.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.btnHereToSeeProfileDelete.FlatAppearance.BorderSize = 0
        Me.btnHereToSeeProfileDelete.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnHereToSeeProfileDelete.Font = New System.Drawing.Font("Muli", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnHereToSeeProfileDelete.ForeColor = System.Drawing.Color.White
        Me.btnHereToSeeProfileDelete.Location = New System.Drawing.Point(312, 6)
        Me.btnHereToSeeProfileDelete.Name = "btnHereToSeeProfileDelete"
        Me.btnHereToSeeProfileDelete.Size = New System.Drawing.Size(52, 20)
        Me.btnHereToSeeProfileDelete.TabIndex = 3
        Me.btnHereToSeeProfileDelete.Text = "Delete"
        Me.btnHereToSeeProfileDelete.UseMnemonic = False
        Me.btnHereToSeeProfileDelete.UseVisualStyleBackColor = False
        '
        'btnHereToSeeProfileNew
        '
        Me.btnHereToSeeProfileNew.BackColor = System.Drawing.Color.FromArgb(CType(CType(119, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(35, Byte), Integer))
        Me.btnHereToSeeProfileNew.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.btnHereToSeeProfileNew.FlatAppearance.BorderSize = 0
        Me.btnHereToSeeProfileNew.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnHereToSeeProfileNew.Font = New System.Drawing.Font("Muli", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnHereToSeeProfileNew.ForeColor = System.Drawing.Color.White
        Me.btnHereToSeeProfileNew.Location = New System.Drawing.Point(196, 6)
        Me.btnHereToSeeProfileNew.Name = "btnHereToSeeProfileNew"
        Me.btnHereToSeeProfileNew.Size = New System.Drawing.Size(52, 20)
        Me.btnHereToSeeProfileNew.TabIndex = 1
        Me.btnHereToSeeProfileNew.Text = "New"
        Me.btnHereToSeeProfileNew.UseMnemonic = False
        Me.btnHereToSeeProfileNew.UseVisualStyleBackColor = False
        '
        'lstHereToSeeProfiles
        '
        Me.lstHereToSeeProfiles.CheckBoxes = True
        Me.lstHereToSeeProfiles.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.chHereToSeeDefault, Me.chHereToSeeProfileName, Me.chHereToSeeFilterType, Me.chHereToSeeFilter, Me.chHereToSeeDisplayAs})
        Me.lstHereToSeeProfiles.FullRowSelect = True
        Me.lstHereToSeeProfiles.HideSelection = False
        Me.lstHereToSeeProfiles.Location = New System.Drawing.Point(6, 32)
        Me.lstHereToSeeProfiles.MultiSelect = False
        Me.lstHereToSeeProfiles.Name = "lstHereToSeeProfiles"
        Me.lstHereToSeeProfiles.OwnerDraw = True
        Me.lstHereToSeeProfiles.Size = New System.Drawing.Size(419, 178)
        Me.lstHereToSeeProfiles.TabIndex = 0
        Me.lstHereToSeeProfiles.UseCompatibleStateImageBehavior = False
        Me.lstHereToSeeProfiles.View = System.Windows.Forms.View.Details
        '
        'chHereToSeeDefault
        '
        Me.chHereToSeeDefault.Text = "Default"
        Me.chHereToSeeDefault.Width = 30
        '
        'chHereToSeeProfileName
        '
        Me.chHereToSeeProfileName.Text = "Profile Name"
        Me.chHereToSeeProfileName.Width = 150
        '
        'chHereToSeeFilterType
        '
        Me.chHereToSeeFilterType.Text = "Filter Type"
        Me.chHereToSeeFilterType.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.chHereToSeeFilterType.Width = 70
        '
        'chHereToSeeFilter
        '
        Me.chHereToSeeFilter.Text = "Filter"
        Me.chHereToSeeFilter.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.chHereToSeeFilter.Width = 70
        '
        'chHereToSeeDisplayAs
        '
        Me.chHereToSeeDisplayAs.Text = "Display As"
        Me.chHereToSeeDisplayAs.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.chHereToSeeDisplayAs.Width = 70
        '
        'tpSignature
        '
        Me.tpSignature.Controls.Add(Me.lblGuestSignatureExists)
        Me.tpSignature.Controls.Add(Me.cmbSignatureExistOptions)
        Me.tpSignature.Location = New System.Drawing.Point(4, 25)
        Me.tpSignature.Name = "tpSignature"
        Me.tpSignature.Size = New System.Drawing.Size(422, 196)
        Me.tpSignature.TabIndex = 5
        Me.tpSignature.Text = "Signature"
        Me.tpSignature.UseVisualStyleBackColor = True
        '
        'lblGuestSignatureExists
        '
        Me.lblGuestSignatureExists.AutoSize = True
        Me.lblGuestSignatureExists.Font = New System.Drawing.Font("Muli", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblGuestSignatureExists.Location = New System.Drawing.Point(66, 33)
        Me.lblGuestSignatureExists.Name = "lblGuestSignatureExists"
        Me.lblGuestSignatureExists.Size = New System.Drawing.Size(47, 16)
        Me.lblGuestSignatureExists.TabIndex = 0
        Me.lblGuestSignatureExists.Text = "If Exists"
        '
        'cmbSignatureExistOptions
        '
        Me.cmbSignatureExistOptions.BorderItemColor = System.Drawing.SystemColors.Window
        Me.cmbSignatureExistOptions.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cmbSignatureExistOptions.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbSignatureExistOptions.Font = New System.Drawing.Font("Muli", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbSignatureExistOptions.FormattingEnabled = True
        Me.cmbSignatureExistOptions.Location = New System.Drawing.Point(111, 32)
        Me.cmbSignatureExistOptions.Name = "cmbSignatureExistOptions"
        Me.cmbSignatureExistOptions.SelectedItemName = Nothing
        Me.cmbSignatureExistOptions.SelectedItemTag = Nothing
        Me.cmbSignatureExistOptions.Size = New System.Drawing.Size(124, 25)
        Me.cmbSignatureExistOptions.TabIndex = 1
        '
        'tpVideo
        '
        Me.tpVideo.Controls.Add(Me.btnVideoClear)
        Me.tpVideo.Controls.Add(Me.lblVideoLocation)
        Me.tpVideo.Controls.Add(Me.txtVideoLocation)
        Me.tpVideo.Controls.Add(Me.btnVideoBrowse)
        Me.tpVideo.Controls.Add(Me.numGuestVideoDaysUntilShownAgain)
        Me.tpVideo.Controls.Add(Me.lblGuestVideoDays)
        Me.tpVideo.Controls.Add(Me.lblGuestVideoMinutes)
        Me.tpVideo.Controls.Add(Me.numGuestVideoMinutesToAllowSkip)
        Me.tpVideo.Controls.Add(Me.chkGuestVideoAllowSkipIfAlreadyWatched)
        Me.tpVideo.Controls.Add(Me.chkGuestVideoDontShowIfWatchedRecently)
        Me.tpVideo.Controls.Add(Me.chkGuestVideoPlayFullscreen)
        Me.tpVideo.Controls.Add(Me.chkGuestVideoPlayImmediately)
        Me.tpVideo.Controls.Add(Me.chkGuestVideoAllowMediaControl)
        Me.tpVideo.Controls.Add(Me.chkGuestVideoForceWatch)
        Me.tpVideo.Controls.Add(Me.chkGuestVideoAllowSkipIfWatchedXMinutes)
        Me.tpVideo.Controls.Add(Me.chkGuestVideoAutoProgressPageOnCompletion)
        Me.tpVideo.Location = New System.Drawing.Point(4, 25)
        Me.tpVideo.Name = "tpVideo"
        Me.tpVideo.Size = New System.Drawing.Size(422, 196)
        Me.tpVideo.TabIndex = 3
        Me.tpVideo.Text = "Video"
        Me.tpVideo.UseVisualStyleBackColor = True
        '
        'btnVideoClear
        '
        Me.btnVideoClear.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(28, Byte), Integer), CType(CType(23, Byte), Integer))
        Me.btnVideoClear.DialogResult = System.Windows.Forms.DialogResult.None
        Me.btnVideoClear.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.btnVideoClear.FlatAppearance.BorderSize = 0
        Me.btnVideoClear.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnVideoClear.Font = New System.Drawing.Font("Muli", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnVideoClear.ForeColor = System.Drawing.Color.White
        Me.btnVideoClear.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnVideoClear.Location = New System.Drawing.Point(151, 25)
        Me.btnVideoClear.Name = "btnVideoClear"
        Me.btnVideoClear.Size = New System.Drawing.Size(75, 15)
        Me.btnVideoClear.TabIndex = 3
        Me.btnVideoClear.Text = "Clear"
        Me.btnVideoClear.UseMnemonic = False
        Me.btnVideoClear.UseVisualStyleBackColor = False
        '
        'lblVideoLocation
        '
        Me.lblVideoLocation.AutoSize = True
        Me.lblVideoLocation.Font = New System.Drawing.Font("Muli", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblVideoLocation.Location = New System.Drawing.Point(5, 8)
        Me.lblVideoLocation.Name = "lblVideoLocation"
        Me.lblVideoLocation.Size = New System.Drawing.Size(87, 16)
        Me.lblVideoLocation.TabIndex = 0
        Me.lblVideoLocation.Text = "Video Location"
        '
        'txtVideoLocation
        '
        Me.txtVideoLocation.BackColor = System.Drawing.SystemColors.Window
        Me.txtVideoLocation.Font = New System.Drawing.Font("Muli", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtVideoLocation.Location = New System.Drawing.Point(70, 8)
        Me.txtVideoLocation.Name = "txtVideoLocation"
        Me.txtVideoLocation.ReadOnly = True
        Me.txtVideoLocation.Size = New System.Drawing.Size(224, 24)
        Me.txtVideoLocation.TabIndex = 1
        '
        'btnVideoBrowse
        '
        Me.btnVideoBrowse.BackColor = System.Drawing.Color.FromArgb(CType(CType(8, Byte), Integer), CType(CType(65, Byte), Integer), CType(CType(120, Byte), Integer))
        Me.btnVideoBrowse.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.btnVideoBrowse.FlatAppearance.BorderSize = 0
        Me.btnVideoBrowse.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnVideoBrowse.Font = New System.Drawing.Font("Muli", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnVideoBrowse.ForeColor = System.Drawing.Color.White
        Me.btnVideoBrowse.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnVideoBrowse.Location = New System.Drawing.Point(70, 25)
        Me.btnVideoBrowse.Name = "btnVideoBrowse"
        Me.btnVideoBrowse.Size = New System.Drawing.Size(75, 15)
        Me.btnVideoBrowse.TabIndex = 2
        Me.btnVideoBrowse.Text = "Browse"
        Me.btnVideoBrowse.UseMnemonic = False
        Me.btnVideoBrowse.UseVisualStyleBackColor = False
        '
        'numGuestVideoDaysUntilShownAgain
        '
        Me.numGuestVideoDaysUntilShownAgain.AutoSize = True
        Me.numGuestVideoDaysUntilShownAgain.Font = New System.Drawing.Font("Muli", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.numGuestVideoDaysUntilShownAgain.Location = New System.Drawing.Point(135, 161)
        Me.numGuestVideoDaysUntilShownAgain.Maximum = New Decimal(New Integer() {1000000, 0, 0, 0})
        Me.numGuestVideoDaysUntilShownAgain.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.numGuestVideoDaysUntilShownAgain.Name = "numGuestVideoDaysUntilShownAgain"
        Me.numGuestVideoDaysUntilShownAgain.Size = New System.Drawing.Size(66, 24)
        Me.numGuestVideoDaysUntilShownAgain.TabIndex = 14
        Me.numGuestVideoDaysUntilShownAgain.Value = New Decimal(New Integer() {30, 0, 0, 0})
        '
        'lblGuestVideoDays
        '
        Me.lblGuestVideoDays.AutoSize = True
        Me.lblGuestVideoDays.Font = New System.Drawing.Font("Muli", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblGuestVideoDays.Location = New System.Drawing.Point(200, 161)
        Me.lblGuestVideoDays.Name = "lblGuestVideoDays"
        Me.lblGuestVideoDays.Size = New System.Drawing.Size(33, 16)
        Me.lblGuestVideoDays.TabIndex = 15
        Me.lblGuestVideoDays.Text = "Days"
        '
        'lblGuestVideoMinutes
        '
        Me.lblGuestVideoMinutes.AutoSize = True
        Me.lblGuestVideoMinutes.Font = New System.Drawing.Font("Muli", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblGuestVideoMinutes.Location = New System.Drawing.Point(301, 65)
        Me.lblGuestVideoMinutes.Name = "lblGuestVideoMinutes"
        Me.lblGuestVideoMinutes.Size = New System.Drawing.Size(49, 16)
        Me.lblGuestVideoMinutes.TabIndex = 7
        Me.lblGuestVideoMinutes.Text = "Minutes"
        '
        'numGuestVideoMinutesToAllowSkip
        '
        Me.numGuestVideoMinutesToAllowSkip.AutoSize = True
        Me.numGuestVideoMinutesToAllowSkip.Font = New System.Drawing.Font("Muli", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.numGuestVideoMinutesToAllowSkip.Location = New System.Drawing.Point(254, 64)
        Me.numGuestVideoMinutesToAllowSkip.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.numGuestVideoMinutesToAllowSkip.Name = "numGuestVideoMinutesToAllowSkip"
        Me.numGuestVideoMinutesToAllowSkip.Size = New System.Drawing.Size(45, 24)
        Me.numGuestVideoMinutesToAllowSkip.TabIndex = 6
        Me.numGuestVideoMinutesToAllowSkip.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'chkGuestVideoAllowSkipIfAlreadyWatched
        '
        Me.chkGuestVideoAllowSkipIfAlreadyWatched.AutoSize = True
        Me.chkGuestVideoAllowSkipIfAlreadyWatched.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.chkGuestVideoAllowSkipIfAlreadyWatched.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.chkGuestVideoAllowSkipIfAlreadyWatched.Checked = False
        Me.chkGuestVideoAllowSkipIfAlreadyWatched.Font = New System.Drawing.Font("Muli", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkGuestVideoAllowSkipIfAlreadyWatched.Location = New System.Drawing.Point(26, 80)
        Me.chkGuestVideoAllowSkipIfAlreadyWatched.Margin = New System.Windows.Forms.Padding(0)
        Me.chkGuestVideoAllowSkipIfAlreadyWatched.MaximumSize = New System.Drawing.Size(225, 24)
        Me.chkGuestVideoAllowSkipIfAlreadyWatched.MinimumSize = New System.Drawing.Size(96, 12)
        Me.chkGuestVideoAllowSkipIfAlreadyWatched.Name = "chkGuestVideoAllowSkipIfAlreadyWatched"
        Me.chkGuestVideoAllowSkipIfAlreadyWatched.Size = New System.Drawing.Size(225, 17)
        Me.chkGuestVideoAllowSkipIfAlreadyWatched.TabIndex = 8
        Me.chkGuestVideoAllowSkipIfAlreadyWatched.Text = "Allow user to skip the video if already watched"
        '
        'chkGuestVideoDontShowIfWatchedRecently
        '
        Me.chkGuestVideoDontShowIfWatchedRecently.AutoSize = True
        Me.chkGuestVideoDontShowIfWatchedRecently.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.chkGuestVideoDontShowIfWatchedRecently.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.chkGuestVideoDontShowIfWatchedRecently.Checked = False
        Me.chkGuestVideoDontShowIfWatchedRecently.Font = New System.Drawing.Font("Muli", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkGuestVideoDontShowIfWatchedRecently.Location = New System.Drawing.Point(6, 160)
        Me.chkGuestVideoDontShowIfWatchedRecently.Margin = New System.Windows.Forms.Padding(0)
        Me.chkGuestVideoDontShowIfWatchedRecently.MaximumSize = New System.Drawing.Size(225, 24)
        Me.chkGuestVideoDontShowIfWatchedRecently.MinimumSize = New System.Drawing.Size(96, 12)
        Me.chkGuestVideoDontShowIfWatchedRecently.Name = "chkGuestVideoDontShowIfWatchedRecently"
        Me.chkGuestVideoDontShowIfWatchedRecently.Size = New System.Drawing.Size(210, 17)
        Me.chkGuestVideoDontShowIfWatchedRecently.TabIndex = 13
        Me.chkGuestVideoDontShowIfWatchedRecently.Text = "Don't Show if Watched within"
        '
        'chkGuestVideoPlayFullscreen
        '
        Me.chkGuestVideoPlayFullscreen.AutoSize = True
        Me.chkGuestVideoPlayFullscreen.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.chkGuestVideoPlayFullscreen.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.chkGuestVideoPlayFullscreen.Checked = False
        Me.chkGuestVideoPlayFullscreen.Font = New System.Drawing.Font("Muli", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkGuestVideoPlayFullscreen.Location = New System.Drawing.Point(6, 128)
        Me.chkGuestVideoPlayFullscreen.Margin = New System.Windows.Forms.Padding(0)
        Me.chkGuestVideoPlayFullscreen.MaximumSize = New System.Drawing.Size(225, 24)
        Me.chkGuestVideoPlayFullscreen.MinimumSize = New System.Drawing.Size(96, 12)
        Me.chkGuestVideoPlayFullscreen.Name = "chkGuestVideoPlayFullscreen"
        Me.chkGuestVideoPlayFullscreen.Size = New System.Drawing.Size(162, 17)
        Me.chkGuestVideoPlayFullscreen.TabIndex = 11
        Me.chkGuestVideoPlayFullscreen.Text = "Play Video Fullscreen"
        '
        'chkGuestVideoPlayImmediately
        '
        Me.chkGuestVideoPlayImmediately.AutoSize = True
        Me.chkGuestVideoPlayImmediately.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.chkGuestVideoPlayImmediately.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.chkGuestVideoPlayImmediately.Checked = False
        Me.chkGuestVideoPlayImmediately.Font = New System.Drawing.Font("Muli", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkGuestVideoPlayImmediately.Location = New System.Drawing.Point(6, 112)
        Me.chkGuestVideoPlayImmediately.Margin = New System.Windows.Forms.Padding(0)
        Me.chkGuestVideoPlayImmediately.MaximumSize = New System.Drawing.Size(225, 24)
        Me.chkGuestVideoPlayImmediately.MinimumSize = New System.Drawing.Size(96, 12)
        Me.chkGuestVideoPlayImmediately.Name = "chkGuestVideoPlayImmediately"
        Me.chkGuestVideoPlayImmediately.Size = New System.Drawing.Size(175, 17)
        Me.chkGuestVideoPlayImmediately.TabIndex = 10
        Me.chkGuestVideoPlayImmediately.Text = "Play Video Immediately"
        '
        'chkGuestVideoAllowMediaControl
        '
        Me.chkGuestVideoAllowMediaControl.AutoSize = True
        Me.chkGuestVideoAllowMediaControl.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.chkGuestVideoAllowMediaControl.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.chkGuestVideoAllowMediaControl.Checked = False
        Me.chkGuestVideoAllowMediaControl.Font = New System.Drawing.Font("Muli", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkGuestVideoAllowMediaControl.Location = New System.Drawing.Point(6, 96)
        Me.chkGuestVideoAllowMediaControl.Margin = New System.Windows.Forms.Padding(0)
        Me.chkGuestVideoAllowMediaControl.MaximumSize = New System.Drawing.Size(225, 24)
        Me.chkGuestVideoAllowMediaControl.MinimumSize = New System.Drawing.Size(96, 12)
        Me.chkGuestVideoAllowMediaControl.Name = "chkGuestVideoAllowMediaControl"
        Me.chkGuestVideoAllowMediaControl.Size = New System.Drawing.Size(225, 17)
        Me.chkGuestVideoAllowMediaControl.TabIndex = 9
        Me.chkGuestVideoAllowMediaControl.Text = "Allow User to Pause, Stop, and Restart the Video"
        '
        'chkGuestVideoForceWatch
        '
        Me.chkGuestVideoForceWatch.AutoSize = True
        Me.chkGuestVideoForceWatch.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.chkGuestVideoForceWatch.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.chkGuestVideoForceWatch.Checked = False
        Me.chkGuestVideoForceWatch.Font = New System.Drawing.Font("Muli", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkGuestVideoForceWatch.Location = New System.Drawing.Point(6, 48)
        Me.chkGuestVideoForceWatch.Margin = New System.Windows.Forms.Padding(0)
        Me.chkGuestVideoForceWatch.MaximumSize = New System.Drawing.Size(225, 24)
        Me.chkGuestVideoForceWatch.MinimumSize = New System.Drawing.Size(96, 12)
        Me.chkGuestVideoForceWatch.Name = "chkGuestVideoForceWatch"
        Me.chkGuestVideoForceWatch.Size = New System.Drawing.Size(225, 17)
        Me.chkGuestVideoForceWatch.TabIndex = 4
        Me.chkGuestVideoForceWatch.Text = "Force User to Watch Whole Video"
        '
        'chkGuestVideoAllowSkipIfWatchedXMinutes
        '
        Me.chkGuestVideoAllowSkipIfWatchedXMinutes.AutoSize = True
        Me.chkGuestVideoAllowSkipIfWatchedXMinutes.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.chkGuestVideoAllowSkipIfWatchedXMinutes.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.chkGuestVideoAllowSkipIfWatchedXMinutes.Checked = False
        Me.chkGuestVideoAllowSkipIfWatchedXMinutes.Font = New System.Drawing.Font("Muli", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkGuestVideoAllowSkipIfWatchedXMinutes.Location = New System.Drawing.Point(26, 64)
        Me.chkGuestVideoAllowSkipIfWatchedXMinutes.Margin = New System.Windows.Forms.Padding(0)
        Me.chkGuestVideoAllowSkipIfWatchedXMinutes.MaximumSize = New System.Drawing.Size(225, 24)
        Me.chkGuestVideoAllowSkipIfWatchedXMinutes.MinimumSize = New System.Drawing.Size(96, 12)
        Me.chkGuestVideoAllowSkipIfWatchedXMinutes.Name = "chkGuestVideoAllowSkipIfWatchedXMinutes"
        Me.chkGuestVideoAllowSkipIfWatchedXMinutes.Size = New System.Drawing.Size(225, 17)
        Me.chkGuestVideoAllowSkipIfWatchedXMinutes.TabIndex = 5
        Me.chkGuestVideoAllowSkipIfWatchedXMinutes.Text = "Allow user to skip if watched video with another person"
        '
        'chkGuestVideoAutoProgressPageOnCompletion
        '
        Me.chkGuestVideoAutoProgressPageOnCompletion.AutoSize = True
        Me.chkGuestVideoAutoProgressPageOnCompletion.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.chkGuestVideoAutoProgressPageOnCompletion.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.chkGuestVideoAutoProgressPageOnCompletion.Checked = False
        Me.chkGuestVideoAutoProgressPageOnCompletion.Font = New System.Drawing.Font("Muli", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkGuestVideoAutoProgressPageOnCompletion.Location = New System.Drawing.Point(6, 144)
        Me.chkGuestVideoAutoProgressPageOnCompletion.Margin = New System.Windows.Forms.Padding(0)
        Me.chkGuestVideoAutoProgressPageOnCompletion.MaximumSize = New System.Drawing.Size(225, 24)
        Me.chkGuestVideoAutoProgressPageOnCompletion.MinimumSize = New System.Drawing.Size(96, 12)
        Me.chkGuestVideoAutoProgressPageOnCompletion.Name = "chkGuestVideoAutoProgressPageOnCompletion"
        Me.chkGuestVideoAutoProgressPageOnCompletion.Size = New System.Drawing.Size(225, 17)
        Me.chkGuestVideoAutoProgressPageOnCompletion.TabIndex = 12
        Me.chkGuestVideoAutoProgressPageOnCompletion.Text = "Automatically Progress Page when Video is Complete"
        '
        'tpWebViewer
        '
        Me.tpWebViewer.Controls.Add(Me.txtWebPageViewerUrl)
        Me.tpWebViewer.Controls.Add(Me.rbWebPageViewerUrl)
        Me.tpWebViewer.Controls.Add(Me.rbWebPageViewerStaticFile)
        Me.tpWebViewer.Controls.Add(Me.btnWebPageViewerDeleteFile)
        Me.tpWebViewer.Controls.Add(Me.txtWebPageViewerStaticFile)
        Me.tpWebViewer.Controls.Add(Me.btnWebPageViewerUpload)
        Me.tpWebViewer.Controls.Add(Me.btnWebPageViewerDownload)
        Me.tpWebViewer.Location = New System.Drawing.Point(4, 25)
        Me.tpWebViewer.Name = "tpWebViewer"
        Me.tpWebViewer.Size = New System.Drawing.Size(422, 196)
        Me.tpWebViewer.TabIndex = 6
        Me.tpWebViewer.Text = "Web Viewer"
        Me.tpWebViewer.UseVisualStyleBackColor = True
        '
        'txtWebPageViewerUrl
        '
        Me.txtWebPageViewerUrl.Font = New System.Drawing.Font("Muli", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtWebPageViewerUrl.Location = New System.Drawing.Point(83, 32)
        Me.txtWebPageViewerUrl.Name = "txtWebPageViewerUrl"
        Me.txtWebPageViewerUrl.Size = New System.Drawing.Size(290, 24)
        Me.txtWebPageViewerUrl.TabIndex = 1
        '
        'rbWebPageViewerUrl
        '
        Me.rbWebPageViewerUrl.AutoSize = True
        Me.rbWebPageViewerUrl.Checked = True
        Me.rbWebPageViewerUrl.Font = New System.Drawing.Font("Muli", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rbWebPageViewerUrl.Location = New System.Drawing.Point(6, 33)
        Me.rbWebPageViewerUrl.Name = "rbWebPageViewerUrl"
        Me.rbWebPageViewerUrl.Size = New System.Drawing.Size(40, 20)
        Me.rbWebPageViewerUrl.TabIndex = 0
        Me.rbWebPageViewerUrl.TabStop = True
        Me.rbWebPageViewerUrl.Text = "Url"
        Me.rbWebPageViewerUrl.UseVisualStyleBackColor = True
        '
        'rbWebPageViewerStaticFile
        '
        Me.rbWebPageViewerStaticFile.AutoSize = True
        Me.rbWebPageViewerStaticFile.Font = New System.Drawing.Font("Muli", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rbWebPageViewerStaticFile.Location = New System.Drawing.Point(6, 49)
        Me.rbWebPageViewerStaticFile.Name = "rbWebPageViewerStaticFile"
        Me.rbWebPageViewerStaticFile.Size = New System.Drawing.Size(77, 20)
        Me.rbWebPageViewerStaticFile.TabIndex = 2
        Me.rbWebPageViewerStaticFile.Text = "Static File"
        Me.rbWebPageViewerStaticFile.UseVisualStyleBackColor = True
        '
        'btnWebPageViewerDeleteFile
        '
        Me.btnWebPageViewerDeleteFile.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(28, Byte), Integer), CType(CType(23, Byte), Integer))
        Me.btnWebPageViewerDeleteFile.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.btnWebPageViewerDeleteFile.FlatAppearance.BorderSize = 0
        Me.btnWebPageViewerDeleteFile.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnWebPageViewerDeleteFile.Font = New System.Drawing.Font("Muli", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnWebPageViewerDeleteFile.ForeColor = System.Drawing.Color.White
        Me.btnWebPageViewerDeleteFile.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnWebPageViewerDeleteFile.Location = New System.Drawing.Point(243, 65)
        Me.btnWebPageViewerDeleteFile.Name = "btnWebPageViewerDeleteFile"
        Me.btnWebPageViewerDeleteFile.Size = New System.Drawing.Size(75, 15)
        Me.btnWebPageViewerDeleteFile.TabIndex = 6
        Me.btnWebPageViewerDeleteFile.Text = "Delete File"
        Me.btnWebPageViewerDeleteFile.UseMnemonic = False
        Me.btnWebPageViewerDeleteFile.UseVisualStyleBackColor = False
        '
        'txtWebPageViewerStaticFile
        '
        Me.txtWebPageViewerStaticFile.BackColor = System.Drawing.SystemColors.Window
        Me.txtWebPageViewerStaticFile.Font = New System.Drawing.Font("Muli", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtWebPageViewerStaticFile.Location = New System.Drawing.Point(83, 48)
        Me.txtWebPageViewerStaticFile.Name = "txtWebPageViewerStaticFile"
        Me.txtWebPageViewerStaticFile.ReadOnly = True
        Me.txtWebPageViewerStaticFile.Size = New System.Drawing.Size(290, 24)
        Me.txtWebPageViewerStaticFile.TabIndex = 3
        '
        'btnWebPageViewerUpload
        '
        Me.btnWebPageViewerUpload.BackColor = System.Drawing.Color.FromArgb(CType(CType(119, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(35, Byte), Integer))
        Me.btnWebPageViewerUpload.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.btnWebPageViewerUpload.FlatAppearance.BorderSize = 0
        Me.btnWebPageViewerUpload.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnWebPageViewerUpload.Font = New System.Drawing.Font("Muli", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnWebPageViewerUpload.ForeColor = System.Drawing.Color.White
        Me.btnWebPageViewerUpload.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnWebPageViewerUpload.Location = New System.Drawing.Point(163, 65)
        Me.btnWebPageViewerUpload.Name = "btnWebPageViewerUpload"
        Me.btnWebPageViewerUpload.Size = New System.Drawing.Size(75, 15)
        Me.btnWebPageViewerUpload.TabIndex = 5
        Me.btnWebPageViewerUpload.Text = "Upload"
        Me.btnWebPageViewerUpload.UseMnemonic = False
        Me.btnWebPageViewerUpload.UseVisualStyleBackColor = False
        '
        'btnWebPageViewerDownload
        '
        Me.btnWebPageViewerDownload.BackColor = System.Drawing.Color.FromArgb(CType(CType(8, Byte), Integer), CType(CType(65, Byte), Integer), CType(CType(120, Byte), Integer))
        Me.btnWebPageViewerDownload.FlatAppearance.BorderSize = 0
        Me.btnWebPageViewerDownload.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnWebPageViewerDownload.Font = New System.Drawing.Font("Muli", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnWebPageViewerDownload.ForeColor = System.Drawing.Color.White
        Me.btnWebPageViewerDownload.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnWebPageViewerDownload.Location = New System.Drawing.Point(83, 65)
        Me.btnWebPageViewerDownload.Name = "btnWebPageViewerDownload"
        Me.btnWebPageViewerDownload.Size = New System.Drawing.Size(75, 15)
        Me.btnWebPageViewerDownload.TabIndex = 4
        Me.btnWebPageViewerDownload.Text = "Download"
        Me.btnWebPageViewerDownload.UseMnemonic = False
        Me.btnWebPageViewerDownload.UseVisualStyleBackColor = False
        '
        'ofdVideo
        '
        Me.ofdVideo.Filter = "Video Files|*.wmv;*.avi;*.mpeg;*.mov;*.mp4|All Files (*.*)|*.*"
        Me.ofdVideo.Title = "Select a Video"
        '
        'flpLoader
        '
        Me.flpLoader.BackColor = System.Drawing.Color.Transparent
        Me.flpLoader.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.flpLoader.Controls.Add(Me.pbLoader)
        Me.flpLoader.ForeColor = System.Drawing.Color.Transparent
        Me.flpLoader.Location = New System.Drawing.Point(-5, 8)
        Me.flpLoader.Name = "flpLoader"
        Me.flpLoader.Padding = New System.Windows.Forms.Padding(165, 80, 0, 0)
        Me.flpLoader.Size = New System.Drawing.Size(454, 282)
        Me.flpLoader.TabIndex = 4
        Me.flpLoader.Tag = "MUST BE ON TOP"
        '
        'pbLoader
        '
        Me.pbLoader.BackColor = System.Drawing.Color.Transparent
        Me.pbLoader.Image = My.Resources.Resources.eb_loader
        Me.pbLoader.Location = New System.Drawing.Point(168, 83)
        Me.pbLoader.Name = "pbLoader"
        Me.pbLoader.Size = New System.Drawing.Size(100, 100)
        Me.pbLoader.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.pbLoader.TabIndex = 0
        Me.pbLoader.TabStop = False
        '
        'frmAddEditGuestQuestion
        '
        Me.AcceptButton = Me.cmdSave
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(235, Byte), Integer), CType(CType(235, Byte), Integer))
        Me.CancelButton = Me.cmdCancel
        Me.ClientSize = New System.Drawing.Size(450, 300)
        Me.ControlBox = False
        Me.Controls.Add(Me.flpLoader)
        Me.Controls.Add(Me.tcQuestionTypes)
        Me.Controls.Add(Me.lblError)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.cmdSave)
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "frmAddEditGuestQuestion"
        Me.Text = "Add/Edit Question"
        Me.tcQuestionTypes.ResumeLayout(False)
        Me.tpGeneral.ResumeLayout(False)
        Me.tpGeneral.PerformLayout()
        CType(Me.intDaysToSkip, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.intHoursToSkip, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tpAgreement.ResumeLayout(False)
        Me.tpAgreement.PerformLayout()
        Me.tpCamera.ResumeLayout(False)
        Me.tpCamera.PerformLayout()
        CType(Me.numPictureCountdown, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tpContactName.ResumeLayout(False)
        Me.tpContactName.PerformLayout()
        Me.tpCompany.ResumeLayout(False)
        Me.tpCompany.PerformLayout()
        Me.tpCustomOptions.ResumeLayout(False)
        Me.tpCustomOptions.PerformLayout()
        Me.tpHereToSee.ResumeLayout(False)
        Me.tpHereToSee.PerformLayout()
        Me.tpSignature.ResumeLayout(False)
        Me.tpSignature.PerformLayout()
        Me.tpVideo.ResumeLayout(False)
        Me.tpVideo.PerformLayout()
        CType(Me.numGuestVideoDaysUntilShownAgain, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.numGuestVideoMinutesToAllowSkip, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tpWebViewer.ResumeLayout(False)
        Me.tpWebViewer.PerformLayout()
        Me.flpLoader.ResumeLayout(False)
        CType(Me.pbLoader, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
