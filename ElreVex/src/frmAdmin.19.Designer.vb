Partial Class frmAdmin
    Inherits ElreVex.frmBase

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.tabAdmin = New System.Windows.Forms.TabControl()
        Me.tabGeneral = New System.Windows.Forms.TabPage()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.chkEnableOfflineCaching = New System.Windows.Forms.CheckBox()
        Me.txtOfflineCacheCheck = New System.Windows.Forms.TextBox()
        Me.chkEnableMarquee = New System.Windows.Forms.CheckBox()
        Me.chkEnableStatusView = New System.Windows.Forms.CheckBox()
        Me.txtAsyncTimeout = New System.Windows.Forms.TextBox()
        Me.btnAdminPassword = New System.Windows.Forms.Button()
        Me.cobStartupScreen = New System.Windows.Forms.ComboBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.txtPassword = New System.Windows.Forms.TextBox()
        Me.txtUserName = New System.Windows.Forms.TextBox()
        Me.chkAllowPunchSoftwareToRefreshStatusView = New System.Windows.Forms.CheckBox()
        Me.chkShowServerTime = New System.Windows.Forms.CheckBox()
        Me.txtServer = New System.Windows.Forms.TextBox()
        Me.lblStartupScreen = New System.Windows.Forms.Label()
        Me.chkEnableLog = New System.Windows.Forms.CheckBox()
        Me.lblPassword = New System.Windows.Forms.Label()
        Me.cmdTest = New System.Windows.Forms.Button()
        Me.lblUserName = New System.Windows.Forms.Label()
        Me.lblServer = New System.Windows.Forms.Label()
        Me.tabOptions = New System.Windows.Forms.TabPage()
        Me.chkShowHelpButton = New System.Windows.Forms.CheckBox()
        Me.chkMainWindowed = New System.Windows.Forms.CheckBox()
        Me.chkShowOpenApp = New System.Windows.Forms.CheckBox()
        Me.chkShowFullKeyboardForPIN = New System.Windows.Forms.CheckBox()
        Me.chkShowFullKeyboardForID = New System.Windows.Forms.CheckBox()
        Me.cmbPreferredEmployeeLoginMode = New HelperLibrary.AdvComboBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.chkAllowLoginWithUserNameAndPassword = New System.Windows.Forms.CheckBox()
        Me.chkValidateUserLoginAgainstUserPINOnly = New System.Windows.Forms.CheckBox()
        Me.chkRequirePINwithStatusViewUpdate = New System.Windows.Forms.CheckBox()
        Me.chkRequirePINwithBadge = New System.Windows.Forms.CheckBox()
        Me.chkAllowStatusChangesFromTheStatusView = New System.Windows.Forms.CheckBox()
        Me.chkMaskUserId = New System.Windows.Forms.CheckBox()
        Me.chkAllowKeypadLogin = New System.Windows.Forms.CheckBox()
        Me.chkRequirePINwithUserID = New System.Windows.Forms.CheckBox()
        Me.TabScreenLocking = New System.Windows.Forms.TabPage()
        Me.chkScreenLockingUnlockSeqAlt = New System.Windows.Forms.CheckBox()
        Me.chkScreenLockingUnlockSeqShift = New System.Windows.Forms.CheckBox()
        Me.chkScreenLockingUnlockSeqCtrl = New System.Windows.Forms.CheckBox()
        Me.txtScreenLockingTimeout = New System.Windows.Forms.TextBox()
        Me.chkScreenLockingUponUnlockScreenUseAuthUserForAuditTrail = New System.Windows.Forms.CheckBox()
        Me.chkScreenLockingShowOnStartup = New System.Windows.Forms.CheckBox()
        Me.lblScreenLockingUnlockSeq = New System.Windows.Forms.Label()
        Me.cmbScreenLockingUnlockSeqKey = New System.Windows.Forms.ComboBox()
        Me.lblScreenLockingTimeoutSec = New System.Windows.Forms.Label()
        Me.lblScreenLockingTimeout = New System.Windows.Forms.Label()
        Me.chkScreenLockingEnabled = New System.Windows.Forms.CheckBox()
        Me.tabStatus = New System.Windows.Forms.TabPage()
        Me.cmbShowLocationSelection = New System.Windows.Forms.ComboBox()
        Me.chkClearLocationIfStatusIsSetToClear = New System.Windows.Forms.CheckBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.chkRequireLocationForStatusUpdate = New System.Windows.Forms.CheckBox()
        Me.chkPromptLocationForStatusUpdate = New System.Windows.Forms.CheckBox()
        Me.chkShowNotes = New System.Windows.Forms.CheckBox()
        Me.chkShowTimeRecords = New System.Windows.Forms.CheckBox()
        Me.chkShowUserPicture = New System.Windows.Forms.CheckBox()
        Me.chkRequireComment = New System.Windows.Forms.CheckBox()
        Me.chkShowPaidUnPaid = New System.Windows.Forms.CheckBox()
        Me.chkShowCustomerSelection = New System.Windows.Forms.CheckBox()
        Me.lblSec = New System.Windows.Forms.Label()
        Me.txtAutoLogOff = New System.Windows.Forms.TextBox()
        Me.lblAutoLogOf = New System.Windows.Forms.Label()
        Me.txtComment = New System.Windows.Forms.TextBox()
        Me.lblComment = New System.Windows.Forms.Label()
        Me.chkShowLastUpdatedInLoggedIn = New System.Windows.Forms.CheckBox()
        Me.chkShowCommentInLoggedIn = New System.Windows.Forms.CheckBox()
        Me.tabComms = New System.Windows.Forms.TabPage()
        Me.nudQuickMessageDelay = New System.Windows.Forms.NumericUpDown()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.chkQuickSignInOut = New System.Windows.Forms.CheckBox()
        Me.chkAssAuthToUnrecognizedCard = New System.Windows.Forms.CheckBox()
        Me.cmdAssignCard = New System.Windows.Forms.Button()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.optCom1HIDModule = New System.Windows.Forms.RadioButton()
        Me.cboPorts1 = New System.Windows.Forms.ComboBox()
        Me.optCom1PCProx = New System.Windows.Forms.RadioButton()
        Me.optCom1BioScript = New System.Windows.Forms.RadioButton()
        Me.optCom1MagneticStrip = New System.Windows.Forms.RadioButton()
        Me.optComm1None = New System.Windows.Forms.RadioButton()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.optCom2HIDModule = New System.Windows.Forms.RadioButton()
        Me.cboPorts2 = New System.Windows.Forms.ComboBox()
        Me.optCom2PCProx = New System.Windows.Forms.RadioButton()
        Me.optCom2BioScript = New System.Windows.Forms.RadioButton()
        Me.optCom2MagneticStrip = New System.Windows.Forms.RadioButton()
        Me.optCom2None = New System.Windows.Forms.RadioButton()
        Me.chkSerialStripLeadingDigit = New System.Windows.Forms.CheckBox()
        Me.chkReaderDebugMode = New System.Windows.Forms.CheckBox()
        Me.chkClearBadge = New System.Windows.Forms.CheckBox()
        Me.tabFingerPrint = New System.Windows.Forms.TabPage()
        Me.cboFingerprintBaud = New System.Windows.Forms.ComboBox()
        Me.lblBaud = New System.Windows.Forms.Label()
        Me.lblDeviceStatus = New System.Windows.Forms.Label()
        Me.cmdRegisterFingerprint = New System.Windows.Forms.Button()
        Me.pnlFingerprintSetting = New System.Windows.Forms.Panel()
        Me.txtValue = New System.Windows.Forms.TextBox()
        Me.lblFingerSamples = New System.Windows.Forms.Label()
        Me.cmboFingerSamples = New System.Windows.Forms.ComboBox()
        Me.lblValue = New System.Windows.Forms.Label()
        Me.lblAcceptanceThreshold = New System.Windows.Forms.Label()
        Me.cmbAcceptanceThreshold = New System.Windows.Forms.ComboBox()
        Me.chkAutomaticRegistration = New System.Windows.Forms.CheckBox()
        Me.chkEnableFingerprint = New System.Windows.Forms.CheckBox()
        Me.tabDoorControl = New System.Windows.Forms.TabPage()
        Me.cmbGroups = New System.Windows.Forms.ComboBox()
        Me.chkDoorKeypadControl = New System.Windows.Forms.CheckBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.txtDoorOpenTime = New System.Windows.Forms.TextBox()
        Me.chkDoorOpenBeep = New System.Windows.Forms.CheckBox()
        Me.chkDoorControl = New System.Windows.Forms.CheckBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.TabDriverLicenseReader = New System.Windows.Forms.TabPage()
        Me.cmbIdCardScannerDpi = New System.Windows.Forms.ComboBox()
        Me.cmbIDCardScannerSource = New System.Windows.Forms.ComboBox()
        Me.chkEnableIdCardScanner = New System.Windows.Forms.CheckBox()
        Me.lblIdCardScannerDpi = New System.Windows.Forms.Label()
        Me.lblIdCardScannerColor = New System.Windows.Forms.Label()
        Me.lblIdCardScannerSource = New System.Windows.Forms.Label()
        Me.cmbIdCardScannerColor = New HelperLibrary.AdvComboBox()
        Me.tabCamera = New System.Windows.Forms.TabPage()
        Me.btnBrowseWebcamFolder = New System.Windows.Forms.Button()
        Me.txtWebcamFolderLocation = New System.Windows.Forms.TextBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.cmbWebcam = New System.Windows.Forms.ComboBox()
        Me.numTimeBetweenPics = New System.Windows.Forms.NumericUpDown()
        Me.lblTimeBetweenPics = New System.Windows.Forms.Label()
        Me.lblNumberOfPics = New System.Windows.Forms.Label()
        Me.numNumberOfPics = New System.Windows.Forms.NumericUpDown()
        Me.chkTakePicturesAfterLogin = New System.Windows.Forms.CheckBox()
        Me.chkTakePictureAtLoginEnd = New System.Windows.Forms.CheckBox()
        Me.chkTakePictureAtLoginBeginning = New System.Windows.Forms.CheckBox()
        Me.lblCameraSelect = New System.Windows.Forms.Label()
        Me.tabViews = New System.Windows.Forms.TabPage()
        Me.chkHTMLDeveloper = New System.Windows.Forms.CheckBox()
        Me.cmdDeleteView = New System.Windows.Forms.Button()
        Me.cmdNewView = New System.Windows.Forms.Button()
        Me.cmdEditView = New System.Windows.Forms.Button()
        Me.lstViews = New System.Windows.Forms.ListView()
        Me.tabStatusButtons = New System.Windows.Forms.TabPage()
        Me.cmdUpStatus = New System.Windows.Forms.Button()
        Me.cmdDownStatus = New System.Windows.Forms.Button()
        Me.cmdDeleteStatusButton = New System.Windows.Forms.Button()
        Me.cmdNewStatusButton = New System.Windows.Forms.Button()
        Me.cmdEditStatusButton = New System.Windows.Forms.Button()
        Me.lstStatusButtons = New System.Windows.Forms.ListView()
        Me.tabReturningButtons = New System.Windows.Forms.TabPage()
        Me.cmdUpReturning = New System.Windows.Forms.Button()
        Me.cmdDownReturning = New System.Windows.Forms.Button()
        Me.cmdDeleteReturningButton = New System.Windows.Forms.Button()
        Me.cmdNewReturningButton = New System.Windows.Forms.Button()
        Me.cmdEditReturningButton = New System.Windows.Forms.Button()
        Me.lstReturningButtons = New System.Windows.Forms.ListView()
        Me.TabVisitorManagement = New System.Windows.Forms.TabPage()
        Me.TabControlVisitor = New System.Windows.Forms.TabControl()
        Me.tabGuests = New System.Windows.Forms.TabPage()
        Me.pnlGuestWhoToSeeDisplayAs = New System.Windows.Forms.Panel()
        Me.Panel7 = New System.Windows.Forms.Panel()
        Me.rbtnGuestUniqueVisitorNameOnly = New System.Windows.Forms.RadioButton()
        Me.rbtnGuestUniqueVisitorNameAndDOB = New System.Windows.Forms.RadioButton()
        Me.lblUniqueVisitor = New System.Windows.Forms.Label()
        Me.chkSignOutEnabled = New System.Windows.Forms.CheckBox()
        Me.chkGuestLoginEnabled = New System.Windows.Forms.CheckBox()
        Me.tabGuestAdvancedOptions = New System.Windows.Forms.TabPage()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.nudMinSearchChars = New System.Windows.Forms.NumericUpDown()
        Me.chkShowHereListOnSearch = New System.Windows.Forms.CheckBox()
        Me.cmbGuestLocations = New HelperLibrary.AdvComboBox()
        Me.lblGuestLocations = New System.Windows.Forms.Label()
        Me.lblGuestGroups = New System.Windows.Forms.Label()
        Me.lblGuestStatuses = New System.Windows.Forms.Label()
        Me.lblUserTypes = New System.Windows.Forms.Label()
        Me.chkGuestKeyStroketoOpenMainScreen = New System.Windows.Forms.CheckBox()
        Me.chkGuestSignInHiddenBackClickable = New System.Windows.Forms.CheckBox()
        Me.chkGuestSignInHideBackButton = New System.Windows.Forms.CheckBox()
        Me.chkHideBackButtonOnCancel = New System.Windows.Forms.CheckBox()
        Me.chkGuestSignInAutoConfirmEnabled = New System.Windows.Forms.CheckBox()
        Me.lblQuestionTimeout = New System.Windows.Forms.Label()
        Me.lblQuestionTimeoutSec = New System.Windows.Forms.Label()
        Me.txtGuestQuestionTimeout = New System.Windows.Forms.TextBox()
        Me.cboGuestStatusOut = New System.Windows.Forms.ComboBox()
        Me.cboGuestStatusIn = New System.Windows.Forms.ComboBox()
        Me.lblGuestStatusOut = New System.Windows.Forms.Label()
        Me.lblGuestStatusIn = New System.Windows.Forms.Label()
        Me.chkGuestUseUserLogin = New System.Windows.Forms.CheckBox()
        Me.cmbGuestGroups = New HelperLibrary.AdvComboBox()
        Me.cmbGuestStatuses = New HelperLibrary.AdvComboBox()
        Me.cmbUserTypes = New HelperLibrary.AdvComboBox()
        Me.tabAlerts = New System.Windows.Forms.TabPage()
        Me.lblVisitorAlertTabError = New System.Windows.Forms.Label()
        Me.btnGuestSignInAlertCustomList = New System.Windows.Forms.Button()
        Me.chkGuestAlertOverrideEnabled = New System.Windows.Forms.CheckBox()
        Me.chkGuestAlertSendTextCustom = New System.Windows.Forms.CheckBox()
        Me.chkGuestAlertSendEmailCustom = New System.Windows.Forms.CheckBox()
        Me.chkGuestAlertSendNoteCustom = New System.Windows.Forms.CheckBox()
        Me.chkGuestAlertSendTextDefault = New System.Windows.Forms.CheckBox()
        Me.chkGuestAlertSendEmailDefault = New System.Windows.Forms.CheckBox()
        Me.chkGuestAlertSendNoteDefault = New System.Windows.Forms.CheckBox()
        Me.rbtnGuestDefaultAlertOverrideOptions = New System.Windows.Forms.RadioButton()
        Me.rbtnGuestCustomAlertOverrideOptions = New System.Windows.Forms.RadioButton()
        Me.tabGuestQuestions = New System.Windows.Forms.TabPage()
        Me.btnProfileEdit = New System.Windows.Forms.Button()
        Me.txtProfileName = New System.Windows.Forms.TextBox()
        Me.btnProfileClone = New System.Windows.Forms.Button()
        Me.btnProfileDelete = New System.Windows.Forms.Button()
        Me.btnProfileNew = New System.Windows.Forms.Button()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.cmbQuestionProfiles = New System.Windows.Forms.ComboBox()
        Me.btnUpQuestion = New System.Windows.Forms.Button()
        Me.btnDownQuestion = New System.Windows.Forms.Button()
        Me.btnDeleteQuestion = New System.Windows.Forms.Button()
        Me.btnNewQuestion = New System.Windows.Forms.Button()
        Me.btnEditQuestion = New System.Windows.Forms.Button()
        Me.lstGuestQuestions = New System.Windows.Forms.ListView()
        Me.tabBadgeAssign = New System.Windows.Forms.TabPage()
        Me.chkGuestRequirePasswordToAssignBadge = New System.Windows.Forms.CheckBox()
        Me.chkGuestAssignBadgeEnabled = New System.Windows.Forms.CheckBox()
        Me.tabLabelPrinting = New System.Windows.Forms.TabPage()
        Me.chkClosePrintPreview = New System.Windows.Forms.CheckBox()
        Me.lblClosePrintPreview = New System.Windows.Forms.Label()
        Me.chkPrintPreview = New System.Windows.Forms.CheckBox()
        Me.lblPrintPreview = New System.Windows.Forms.Label()
        Me.dgvTemplateFields = New HelperLibrary.AdvDataGridView()
        Me.ColumnFieldName = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ColumnUserField = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.btnBrowseTemplate = New System.Windows.Forms.Button()
        Me.PictureBoxTemplate = New System.Windows.Forms.PictureBox()
        Me.txtTemplatePath = New System.Windows.Forms.TextBox()
        Me.cmbPrinter = New System.Windows.Forms.ComboBox()
        Me.chkEnablePrinting = New System.Windows.Forms.CheckBox()
        Me.lblEnablePrinting = New System.Windows.Forms.Label()
        Me.lblTemplatePath = New System.Windows.Forms.Label()
        Me.tabIDScanner = New System.Windows.Forms.TabPage()
        Me.chk2DOnly = New System.Windows.Forms.CheckBox()
        Me.tabLanguages = New System.Windows.Forms.TabPage()
        Me.chkShowLanguageButton = New System.Windows.Forms.CheckBox()
        Me.cmbSecondLanguage = New System.Windows.Forms.ComboBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.tabSummaryPage = New System.Windows.Forms.TabPage()
        Me.btnGuestBrowseForSummaryPage = New System.Windows.Forms.Button()
        Me.lblGuestSummaryWebsite = New System.Windows.Forms.Label()
        Me.txtGuestSummaryPageLocation = New System.Windows.Forms.TextBox()
        Me.chkGuestSummaryEnabled = New System.Windows.Forms.CheckBox()
        Me.tabResources = New System.Windows.Forms.TabPage()
        Me.lblResourceAlertTabError = New System.Windows.Forms.Label()
        Me.cmbMeetingRoomResource = New System.Windows.Forms.ComboBox()
        Me.chkMeetingRoomDisplayEnabled = New System.Windows.Forms.CheckBox()
        Me.lblResourceScheduleDays = New System.Windows.Forms.Label()
        Me.lblResourceScheduleDaysText = New System.Windows.Forms.Label()
        Me.txtResourceScheduleDays = New System.Windows.Forms.TextBox()
        Me.lblRoomViewRefreshInterval = New System.Windows.Forms.Label()
        Me.lblRoomViewRefreshIntervalMins = New System.Windows.Forms.Label()
        Me.txtRoomViewRefreshInterval = New System.Windows.Forms.TextBox()
        Me.chkResourceEventEditReqAuth = New System.Windows.Forms.CheckBox()
        Me.chkResourceReservationReqAuth = New System.Windows.Forms.CheckBox()
        Me.chkResourceReservationEnabled = New System.Windows.Forms.CheckBox()
        Me.chkResourceEventEditEnabled = New System.Windows.Forms.CheckBox()
        Me.TabCustomTexts = New System.Windows.Forms.TabPage()
        Me.TabControlCustomTexts = New System.Windows.Forms.TabControl()
        Me.TabPageGeneral = New System.Windows.Forms.TabPage()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.cmbLocaleList = New System.Windows.Forms.ComboBox()
        Me.dgvBackgrounds = New System.Windows.Forms.DataGridView()
        Me.Panel6 = New System.Windows.Forms.Panel()
        Me.btnResetBackground = New System.Windows.Forms.Button()
        Me.btnApplyBackground = New System.Windows.Forms.Button()
        Me.txtSearchBackgrounds = New System.Windows.Forms.TextBox()
        Me.TabPageLabels = New System.Windows.Forms.TabPage()
        Me.dgvLabels = New System.Windows.Forms.DataGridView()
        Me.PanelFilterLabels = New System.Windows.Forms.Panel()
        Me.btnResetStyleLabels = New System.Windows.Forms.Button()
        Me.btnApplyStyleLabels = New System.Windows.Forms.Button()
        Me.txtSearchLabels = New System.Windows.Forms.TextBox()
        Me.TabPageButtons = New System.Windows.Forms.TabPage()
        Me.dgvButtons = New System.Windows.Forms.DataGridView()
        Me.PanelFilterButtons = New System.Windows.Forms.Panel()
        Me.btnResetStyleButtons = New System.Windows.Forms.Button()
        Me.btnApplyStyleButtons = New System.Windows.Forms.Button()
        Me.txtSearchButtons = New System.Windows.Forms.TextBox()
        Me.TabPageTextBoxes = New System.Windows.Forms.TabPage()
        Me.dgvTextBoxes = New System.Windows.Forms.DataGridView()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.txtSearchTextBoxes = New System.Windows.Forms.TextBox()
        Me.btnResetStyleTextBoxes = New System.Windows.Forms.Button()
        Me.btnApplyStyleTextBoxes = New System.Windows.Forms.Button()
        Me.TabPageControls = New System.Windows.Forms.TabPage()
        Me.dgvCustomControls = New System.Windows.Forms.DataGridView()
        Me.Panel4 = New System.Windows.Forms.Panel()
        Me.txtSearchCustomControls = New System.Windows.Forms.TextBox()
        Me.btnResetStyleCustomControls = New System.Windows.Forms.Button()
        Me.btnApplyStyleCustomControls = New System.Windows.Forms.Button()
        Me.TabPagePrompts = New System.Windows.Forms.TabPage()
        Me.dgvPopups = New System.Windows.Forms.DataGridView()
        Me.Panel5 = New System.Windows.Forms.Panel()
        Me.txtSearchPopups = New System.Windows.Forms.TextBox()
        Me.cmdSave = New System.Windows.Forms.Button()
        Me.cmdCancel = New System.Windows.Forms.Button()
        Me.cmdRegister = New System.Windows.Forms.Button()
        Me.cmdExitApplication = New System.Windows.Forms.Button()
        Me.lblVersion = New System.Windows.Forms.Label()
        Me.bwLoadTabSettings = New System.ComponentModel.BackgroundWorker()
        Me.lblMessage = New System.Windows.Forms.Label()
        Me.ofdUpload = New System.Windows.Forms.OpenFileDialog()
        Me.tabAdmin.SuspendLayout()
        Me.tabGeneral.SuspendLayout()
        Me.tabOptions.SuspendLayout()
        Me.TabScreenLocking.SuspendLayout()
        Me.tabStatus.SuspendLayout()
        Me.tabComms.SuspendLayout()
        CType(Me.nudQuickMessageDelay, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.tabFingerPrint.SuspendLayout()
        Me.pnlFingerprintSetting.SuspendLayout()
        Me.tabDoorControl.SuspendLayout()
        Me.TabDriverLicenseReader.SuspendLayout()
        Me.tabCamera.SuspendLayout()
        CType(Me.numTimeBetweenPics, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.numNumberOfPics, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabViews.SuspendLayout()
        Me.tabStatusButtons.SuspendLayout()
        Me.tabReturningButtons.SuspendLayout()
        Me.TabVisitorManagement.SuspendLayout()
        Me.TabControlVisitor.SuspendLayout()
        Me.tabGuests.SuspendLayout()
        Me.Panel7.SuspendLayout()
        Me.tabGuestAdvancedOptions.SuspendLayout()
        CType(Me.nudMinSearchChars, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabAlerts.SuspendLayout()
        Me.tabGuestQuestions.SuspendLayout()
        Me.tabBadgeAssign.SuspendLayout()
        Me.tabLabelPrinting.SuspendLayout()
        CType(Me.dgvTemplateFields, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBoxTemplate, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabIDScanner.SuspendLayout()
        Me.tabLanguages.SuspendLayout()
        Me.tabSummaryPage.SuspendLayout()
        Me.tabResources.SuspendLayout()
        Me.TabCustomTexts.SuspendLayout()
        Me.TabControlCustomTexts.SuspendLayout()
        Me.TabPageGeneral.SuspendLayout()
        CType(Me.dgvBackgrounds, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel6.SuspendLayout()
        Me.TabPageLabels.SuspendLayout()
        CType(Me.dgvLabels, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelFilterLabels.SuspendLayout()
        Me.TabPageButtons.SuspendLayout()
        CType(Me.dgvButtons, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelFilterButtons.SuspendLayout()
        Me.TabPageTextBoxes.SuspendLayout()
        CType(Me.dgvTextBoxes, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel3.SuspendLayout()
        Me.TabPageControls.SuspendLayout()
        CType(Me.dgvCustomControls, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel4.SuspendLayout()
        Me.TabPagePrompts.SuspendLayout()
        CType(Me.dgvPopups, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel5.SuspendLayout()
        Me.SuspendLayout()
        'tabAdmin
        Me.tabAdmin.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.tabAdmin.Controls.Add(Me.tabGeneral)
        Me.tabAdmin.Controls.Add(Me.tabOptions)
        Me.tabAdmin.Controls.Add(Me.TabScreenLocking)
        Me.tabAdmin.Controls.Add(Me.tabStatus)
        Me.tabAdmin.Controls.Add(Me.tabComms)
        Me.tabAdmin.Controls.Add(Me.tabFingerPrint)
        Me.tabAdmin.Controls.Add(Me.tabDoorControl)
        Me.tabAdmin.Controls.Add(Me.TabDriverLicenseReader)
        Me.tabAdmin.Controls.Add(Me.tabCamera)
        Me.tabAdmin.Controls.Add(Me.tabViews)
        Me.tabAdmin.Controls.Add(Me.tabStatusButtons)
        Me.tabAdmin.Controls.Add(Me.tabReturningButtons)
        Me.tabAdmin.Controls.Add(Me.TabVisitorManagement)
        Me.tabAdmin.Controls.Add(Me.tabResources)
        Me.tabAdmin.Controls.Add(Me.TabCustomTexts)
        Me.tabAdmin.Location = New System.Drawing.Point(0, 1)
        Me.tabAdmin.Name = "tabAdmin"
        Me.tabAdmin.SelectedIndex = 0
        Me.tabAdmin.Size = New System.Drawing.Size(319, 191)
        Me.tabAdmin.TabIndex = 2
        'tabGeneral
        Me.tabGeneral.BackColor = System.Drawing.Color.White
        Me.tabGeneral.Controls.Add(Me.Label10)
        Me.tabGeneral.Controls.Add(Me.chkEnableOfflineCaching)
        Me.tabGeneral.Controls.Add(Me.txtOfflineCacheCheck)
        Me.tabGeneral.Controls.Add(Me.chkEnableMarquee)
        Me.tabGeneral.Controls.Add(Me.chkEnableStatusView)
        Me.tabGeneral.Controls.Add(Me.txtAsyncTimeout)
        Me.tabGeneral.Controls.Add(Me.btnAdminPassword)
        Me.tabGeneral.Controls.Add(Me.cobStartupScreen)
        Me.tabGeneral.Controls.Add(Me.Label9)
        Me.tabGeneral.Controls.Add(Me.txtPassword)
        Me.tabGeneral.Controls.Add(Me.txtUserName)
        Me.tabGeneral.Controls.Add(Me.chkAllowPunchSoftwareToRefreshStatusView)
        Me.tabGeneral.Controls.Add(Me.chkShowServerTime)
        Me.tabGeneral.Controls.Add(Me.txtServer)
        Me.tabGeneral.Controls.Add(Me.lblStartupScreen)
        Me.tabGeneral.Controls.Add(Me.chkEnableLog)
        Me.tabGeneral.Controls.Add(Me.lblPassword)
        Me.tabGeneral.Controls.Add(Me.cmdTest)
        Me.tabGeneral.Controls.Add(Me.lblUserName)
        Me.tabGeneral.Controls.Add(Me.lblServer)
        Me.tabGeneral.Location = New System.Drawing.Point(4, 22)
        Me.tabGeneral.Name = "tabGeneral"
        Me.tabGeneral.Size = New System.Drawing.Size(311, 165)
        Me.tabGeneral.TabIndex = 0
        Me.tabGeneral.Text = "General"
        'Label10
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(146, 162)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(123, 13)
        Me.Label10.TabIndex = 21
        Me.Label10.Text = "Offline Check Interval (s)"
        'chkEnableOfflineCaching
        Me.chkEnableOfflineCaching.AutoSize = True
        Me.chkEnableOfflineCaching.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkEnableOfflineCaching.Location = New System.Drawing.Point(6, 144)
        Me.chkEnableOfflineCaching.Name = "chkEnableOfflineCaching"
        Me.chkEnableOfflineCaching.Size = New System.Drawing.Size(134, 17)
        Me.chkEnableOfflineCaching.TabIndex = 16
        Me.chkEnableOfflineCaching.Text = "Enable Offline Caching"
        Me.chkEnableOfflineCaching.UseVisualStyleBackColor = True
        'txtOfflineCacheCheck
        Me.txtOfflineCacheCheck.Location = New System.Drawing.Point(275, 161)
        Me.txtOfflineCacheCheck.Name = "txtOfflineCacheCheck"
        Me.txtOfflineCacheCheck.Size = New System.Drawing.Size(34, 20)
        Me.txtOfflineCacheCheck.TabIndex = 23
        'chkEnableMarquee
        Me.chkEnableMarquee.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.chkEnableMarquee.Location = New System.Drawing.Point(193, 110)
        Me.chkEnableMarquee.Name = "chkEnableMarquee"
        Me.chkEnableMarquee.Size = New System.Drawing.Size(111, 16)
        Me.chkEnableMarquee.TabIndex = 13
        Me.chkEnableMarquee.Text = "Enable Marquee"
        'chkEnableStatusView
        Me.chkEnableStatusView.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.chkEnableStatusView.Location = New System.Drawing.Point(6, 93)
        Me.chkEnableStatusView.Name = "chkEnableStatusView"
        Me.chkEnableStatusView.Size = New System.Drawing.Size(147, 16)
        Me.chkEnableStatusView.TabIndex = 10
        Me.chkEnableStatusView.Text = "Enable Status View"
        'txtAsyncTimeout
        Me.txtAsyncTimeout.Location = New System.Drawing.Point(275, 144)
        Me.txtAsyncTimeout.Name = "txtAsyncTimeout"
        Me.txtAsyncTimeout.Size = New System.Drawing.Size(34, 20)
        Me.txtAsyncTimeout.TabIndex = 22
        'btnAdminPassword
        Me.btnAdminPassword.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.btnAdminPassword.Location = New System.Drawing.Point(215, 66)
        Me.btnAdminPassword.Name = "btnAdminPassword"
        Me.btnAdminPassword.Size = New System.Drawing.Size(94, 20)
        Me.btnAdminPassword.TabIndex = 9
        Me.btnAdminPassword.Text = "Admin Password"
        'cobStartupScreen
        Me.cobStartupScreen.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cobStartupScreen.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.cobStartupScreen.Location = New System.Drawing.Point(93, 66)
        Me.cobStartupScreen.Name = "cobStartupScreen"
        Me.cobStartupScreen.Size = New System.Drawing.Size(116, 21)
        Me.cobStartupScreen.TabIndex = 8
        'Label9
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(146, 145)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(93, 13)
        Me.Label9.TabIndex = 20
        Me.Label9.Text = "Server Timeout (s)"
        'txtPassword
        Me.txtPassword.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.txtPassword.Location = New System.Drawing.Point(93, 45)
        Me.txtPassword.Name = "txtPassword"
        Me.txtPassword.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtPassword.Size = New System.Drawing.Size(160, 20)
        Me.txtPassword.TabIndex = 5
        'txtUserName
        Me.txtUserName.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.txtUserName.Location = New System.Drawing.Point(93, 24)
        Me.txtUserName.Name = "txtUserName"
        Me.txtUserName.Size = New System.Drawing.Size(216, 20)
        Me.txtUserName.TabIndex = 3
        'chkAllowPunchSoftwareToRefreshStatusView
        Me.chkAllowPunchSoftwareToRefreshStatusView.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.chkAllowPunchSoftwareToRefreshStatusView.Location = New System.Drawing.Point(6, 127)
        Me.chkAllowPunchSoftwareToRefreshStatusView.Name = "chkAllowPunchSoftwareToRefreshStatusView"
        Me.chkAllowPunchSoftwareToRefreshStatusView.Size = New System.Drawing.Size(287, 16)
        Me.chkAllowPunchSoftwareToRefreshStatusView.TabIndex = 14
        Me.chkAllowPunchSoftwareToRefreshStatusView.Text = "Allow Punch Software to Refresh Status View"
        'chkShowServerTime
        Me.chkShowServerTime.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.chkShowServerTime.Location = New System.Drawing.Point(6, 110)
        Me.chkShowServerTime.Name = "chkShowServerTime"
        Me.chkShowServerTime.Size = New System.Drawing.Size(111, 16)
        Me.chkShowServerTime.TabIndex = 12
        Me.chkShowServerTime.Text = "Show Time"
        'txtServer
        Me.txtServer.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.txtServer.Location = New System.Drawing.Point(93, 3)
        Me.txtServer.Name = "txtServer"
        Me.txtServer.Size = New System.Drawing.Size(216, 20)
        Me.txtServer.TabIndex = 1
        Me.txtServer.Text = "http://127.0.0.1/webservice/service.asmx"
        'lblStartupScreen
        Me.lblStartupScreen.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.lblStartupScreen.Location = New System.Drawing.Point(3, 69)
        Me.lblStartupScreen.Name = "lblStartupScreen"
        Me.lblStartupScreen.Size = New System.Drawing.Size(85, 12)
        Me.lblStartupScreen.TabIndex = 7
        Me.lblStartupScreen.Text = "Default Screen"
        'chkEnableLog
        Me.chkEnableLog.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.chkEnableLog.Location = New System.Drawing.Point(193, 93)
        Me.chkEnableLog.Name = "chkEnableLog"
        Me.chkEnableLog.Size = New System.Drawing.Size(111, 16)
        Me.chkEnableLog.TabIndex = 11
        Me.chkEnableLog.Text = "Enable Log"
        'lblPassword
        Me.lblPassword.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.lblPassword.Location = New System.Drawing.Point(3, 48)
        Me.lblPassword.Name = "lblPassword"
        Me.lblPassword.Size = New System.Drawing.Size(83, 13)
        Me.lblPassword.TabIndex = 4
        Me.lblPassword.Text = "Password"
        'cmdTest
        Me.cmdTest.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.cmdTest.Location = New System.Drawing.Point(259, 45)
        Me.cmdTest.Name = "cmdTest"
        Me.cmdTest.Size = New System.Drawing.Size(50, 20)
        Me.cmdTest.TabIndex = 6
        Me.cmdTest.Text = "Test"
        'lblUserName
        Me.lblUserName.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.lblUserName.Location = New System.Drawing.Point(3, 27)
        Me.lblUserName.Name = "lblUserName"
        Me.lblUserName.Size = New System.Drawing.Size(83, 14)
        Me.lblUserName.TabIndex = 2
        Me.lblUserName.Text = "User Name"
        'lblServer
        Me.lblServer.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.lblServer.Location = New System.Drawing.Point(3, 6)
        Me.lblServer.Name = "lblServer"
        Me.lblServer.Size = New System.Drawing.Size(77, 12)
        Me.lblServer.TabIndex = 0
        Me.lblServer.Text = "Server"
        'tabOptions
        Me.tabOptions.BackColor = System.Drawing.Color.White
        Me.tabOptions.Controls.Add(Me.chkShowHelpButton)
        Me.tabOptions.Controls.Add(Me.chkMainWindowed)
        Me.tabOptions.Controls.Add(Me.chkShowOpenApp)
        Me.tabOptions.Controls.Add(Me.chkShowFullKeyboardForPIN)
        Me.tabOptions.Controls.Add(Me.chkShowFullKeyboardForID)
        Me.tabOptions.Controls.Add(Me.cmbPreferredEmployeeLoginMode)
        Me.tabOptions.Controls.Add(Me.Label3)
        Me.tabOptions.Controls.Add(Me.chkAllowLoginWithUserNameAndPassword)
        Me.tabOptions.Controls.Add(Me.chkValidateUserLoginAgainstUserPINOnly)
        Me.tabOptions.Controls.Add(Me.chkRequirePINwithStatusViewUpdate)
        Me.tabOptions.Controls.Add(Me.chkRequirePINwithBadge)
        Me.tabOptions.Controls.Add(Me.chkAllowStatusChangesFromTheStatusView)
        Me.tabOptions.Controls.Add(Me.chkMaskUserId)
        Me.tabOptions.Controls.Add(Me.chkAllowKeypadLogin)
        Me.tabOptions.Controls.Add(Me.chkRequirePINwithUserID)
        Me.tabOptions.Location = New System.Drawing.Point(4, 22)
        Me.tabOptions.Name = "tabOptions"
        Me.tabOptions.Size = New System.Drawing.Size(311, 165)
        Me.tabOptions.TabIndex = 1
        Me.tabOptions.Text = "Options"
        Me.tabOptions.UseVisualStyleBackColor = True
        'chkShowHelpButton
        Me.chkShowHelpButton.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.chkShowHelpButton.Location = New System.Drawing.Point(164, 70)
        Me.chkShowHelpButton.Name = "chkShowHelpButton"
        Me.chkShowHelpButton.Size = New System.Drawing.Size(182, 16)
        Me.chkShowHelpButton.TabIndex = 14
        Me.chkShowHelpButton.Text = "Show Help button"
        Me.chkShowHelpButton.UseVisualStyleBackColor = False
        'chkMainWindowed
        Me.chkMainWindowed.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.chkMainWindowed.Location = New System.Drawing.Point(164, 51)
        Me.chkMainWindowed.Name = "chkMainWindowed"
        Me.chkMainWindowed.Size = New System.Drawing.Size(182, 16)
        Me.chkMainWindowed.TabIndex = 13
        Me.chkMainWindowed.Text = "Main Screen Windowed"
        Me.chkMainWindowed.UseVisualStyleBackColor = False
        'chkShowOpenApp
        Me.chkShowOpenApp.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.chkShowOpenApp.Location = New System.Drawing.Point(164, 35)
        Me.chkShowOpenApp.Name = "chkShowOpenApp"
        Me.chkShowOpenApp.Size = New System.Drawing.Size(182, 16)
        Me.chkShowOpenApp.TabIndex = 12
        Me.chkShowOpenApp.Text = "Show Open App Button"
        Me.chkShowOpenApp.UseVisualStyleBackColor = False
        'chkShowFullKeyboardForPIN
        Me.chkShowFullKeyboardForPIN.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.chkShowFullKeyboardForPIN.Location = New System.Drawing.Point(164, 17)
        Me.chkShowFullKeyboardForPIN.Name = "chkShowFullKeyboardForPIN"
        Me.chkShowFullKeyboardForPIN.Size = New System.Drawing.Size(190, 20)
        Me.chkShowFullKeyboardForPIN.TabIndex = 11
        Me.chkShowFullKeyboardForPIN.Text = "Show Full Keyboard for PIN entry"
        Me.chkShowFullKeyboardForPIN.UseVisualStyleBackColor = False
        'chkShowFullKeyboardForID
        Me.chkShowFullKeyboardForID.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.chkShowFullKeyboardForID.Location = New System.Drawing.Point(164, 3)
        Me.chkShowFullKeyboardForID.Name = "chkShowFullKeyboardForID"
        Me.chkShowFullKeyboardForID.Size = New System.Drawing.Size(175, 16)
        Me.chkShowFullKeyboardForID.TabIndex = 10
        Me.chkShowFullKeyboardForID.Text = "Show Full Keyboard for ID entry"
        Me.chkShowFullKeyboardForID.UseVisualStyleBackColor = False
        'cmbPreferredEmployeeLoginMode
        Me.cmbPreferredEmployeeLoginMode.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.cmbPreferredEmployeeLoginMode.BorderItemColor = System.Drawing.SystemColors.Window
        Me.cmbPreferredEmployeeLoginMode.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cmbPreferredEmployeeLoginMode.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbPreferredEmployeeLoginMode.FormattingEnabled = True
        Me.cmbPreferredEmployeeLoginMode.Location = New System.Drawing.Point(125, 141)
        Me.cmbPreferredEmployeeLoginMode.Name = "cmbPreferredEmployeeLoginMode"
        Me.cmbPreferredEmployeeLoginMode.SelectedItemName = Nothing
        Me.cmbPreferredEmployeeLoginMode.SelectedItemTag = Nothing
        Me.cmbPreferredEmployeeLoginMode.Size = New System.Drawing.Size(146, 21)
        Me.cmbPreferredEmployeeLoginMode.TabIndex = 9
        Me.cmbPreferredEmployeeLoginMode.Visible = False
        'Label3
        Me.Label3.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.Label3.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.Label3.Location = New System.Drawing.Point(5, 144)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(116, 15)
        Me.Label3.TabIndex = 8
        Me.Label3.Text = "Preferred Login Mode"
        Me.Label3.Visible = False
        'chkAllowLoginWithUserNameAndPassword
        Me.chkAllowLoginWithUserNameAndPassword.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.chkAllowLoginWithUserNameAndPassword.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.chkAllowLoginWithUserNameAndPassword.Location = New System.Drawing.Point(6, 125)
        Me.chkAllowLoginWithUserNameAndPassword.Name = "chkAllowLoginWithUserNameAndPassword"
        Me.chkAllowLoginWithUserNameAndPassword.Size = New System.Drawing.Size(287, 16)
        Me.chkAllowLoginWithUserNameAndPassword.TabIndex = 7
        Me.chkAllowLoginWithUserNameAndPassword.Text = "Allow Login with User Name and Password"
        Me.chkAllowLoginWithUserNameAndPassword.Visible = False
        'chkValidateUserLoginAgainstUserPINOnly
        Me.chkValidateUserLoginAgainstUserPINOnly.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.chkValidateUserLoginAgainstUserPINOnly.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.chkValidateUserLoginAgainstUserPINOnly.Location = New System.Drawing.Point(6, 35)
        Me.chkValidateUserLoginAgainstUserPINOnly.Name = "chkValidateUserLoginAgainstUserPINOnly"
        Me.chkValidateUserLoginAgainstUserPINOnly.Size = New System.Drawing.Size(300, 16)
        Me.chkValidateUserLoginAgainstUserPINOnly.TabIndex = 2
        Me.chkValidateUserLoginAgainstUserPINOnly.Text = "Validate Badge ID against User PIN instead of User ID"
        'chkRequirePINwithStatusViewUpdate
        Me.chkRequirePINwithStatusViewUpdate.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.chkRequirePINwithStatusViewUpdate.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.chkRequirePINwithStatusViewUpdate.Location = New System.Drawing.Point(25, 70)
        Me.chkRequirePINwithStatusViewUpdate.Name = "chkRequirePINwithStatusViewUpdate"
        Me.chkRequirePINwithStatusViewUpdate.Size = New System.Drawing.Size(246, 16)
        Me.chkRequirePINwithStatusViewUpdate.TabIndex = 4
        Me.chkRequirePINwithStatusViewUpdate.Text = "Require PIN with Status View Update"
        'chkRequirePINwithBadge
        Me.chkRequirePINwithBadge.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.chkRequirePINwithBadge.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.chkRequirePINwithBadge.Location = New System.Drawing.Point(6, 19)
        Me.chkRequirePINwithBadge.Name = "chkRequirePINwithBadge"
        Me.chkRequirePINwithBadge.Size = New System.Drawing.Size(155, 16)
        Me.chkRequirePINwithBadge.TabIndex = 1
        Me.chkRequirePINwithBadge.Text = "Require PIN with Badge"
        'chkAllowStatusChangesFromTheStatusView
        Me.chkAllowStatusChangesFromTheStatusView.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.chkAllowStatusChangesFromTheStatusView.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.chkAllowStatusChangesFromTheStatusView.Location = New System.Drawing.Point(6, 51)
        Me.chkAllowStatusChangesFromTheStatusView.Name = "chkAllowStatusChangesFromTheStatusView"
        Me.chkAllowStatusChangesFromTheStatusView.Size = New System.Drawing.Size(287, 16)
        Me.chkAllowStatusChangesFromTheStatusView.TabIndex = 3
        Me.chkAllowStatusChangesFromTheStatusView.Text = "Allow status changes from the status view"
        'chkMaskUserId
        Me.chkMaskUserId.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.chkMaskUserId.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.chkMaskUserId.Location = New System.Drawing.Point(6, 3)
        Me.chkMaskUserId.Name = "chkMaskUserId"
        Me.chkMaskUserId.Size = New System.Drawing.Size(192, 16)
        Me.chkMaskUserId.TabIndex = 0
        Me.chkMaskUserId.Text = "Mask User ID and PIN"
        'chkAllowKeypadLogin
        Me.chkAllowKeypadLogin.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.chkAllowKeypadLogin.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.chkAllowKeypadLogin.Location = New System.Drawing.Point(6, 88)
        Me.chkAllowKeypadLogin.Name = "chkAllowKeypadLogin"
        Me.chkAllowKeypadLogin.Size = New System.Drawing.Size(147, 16)
        Me.chkAllowKeypadLogin.TabIndex = 5
        Me.chkAllowKeypadLogin.Text = "Allow Login from Keypad"
        'chkRequirePINwithUserID
        Me.chkRequirePINwithUserID.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.chkRequirePINwithUserID.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.chkRequirePINwithUserID.Location = New System.Drawing.Point(25, 106)
        Me.chkRequirePINwithUserID.Name = "chkRequirePINwithUserID"
        Me.chkRequirePINwithUserID.Size = New System.Drawing.Size(182, 16)
        Me.chkRequirePINwithUserID.TabIndex = 6
        Me.chkRequirePINwithUserID.Text = "Require PIN with User ID"
        'TabScreenLocking
        Me.TabScreenLocking.Controls.Add(Me.chkScreenLockingUnlockSeqAlt)
        Me.TabScreenLocking.Controls.Add(Me.chkScreenLockingUnlockSeqShift)
        Me.TabScreenLocking.Controls.Add(Me.chkScreenLockingUnlockSeqCtrl)
        Me.TabScreenLocking.Controls.Add(Me.txtScreenLockingTimeout)
        Me.TabScreenLocking.Controls.Add(Me.chkScreenLockingUponUnlockScreenUseAuthUserForAuditTrail)
        Me.TabScreenLocking.Controls.Add(Me.chkScreenLockingShowOnStartup)
        Me.TabScreenLocking.Controls.Add(Me.lblScreenLockingUnlockSeq)
        Me.TabScreenLocking.Controls.Add(Me.cmbScreenLockingUnlockSeqKey)
        Me.TabScreenLocking.Controls.Add(Me.lblScreenLockingTimeoutSec)
        Me.TabScreenLocking.Controls.Add(Me.lblScreenLockingTimeout)
        Me.TabScreenLocking.Controls.Add(Me.chkScreenLockingEnabled)
        Me.TabScreenLocking.Location = New System.Drawing.Point(4, 22)
        Me.TabScreenLocking.Name = "TabScreenLocking"
        Me.TabScreenLocking.Padding = New System.Windows.Forms.Padding(3)
        Me.TabScreenLocking.Size = New System.Drawing.Size(311, 165)
        Me.TabScreenLocking.TabIndex = 14
        Me.TabScreenLocking.Text = "Screen Locking"
        Me.TabScreenLocking.UseVisualStyleBackColor = True
        'chkScreenLockingUnlockSeqAlt
        Me.chkScreenLockingUnlockSeqAlt.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.chkScreenLockingUnlockSeqAlt.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.chkScreenLockingUnlockSeqAlt.Location = New System.Drawing.Point(107, 78)
        Me.chkScreenLockingUnlockSeqAlt.Name = "chkScreenLockingUnlockSeqAlt"
        Me.chkScreenLockingUnlockSeqAlt.Size = New System.Drawing.Size(50, 16)
        Me.chkScreenLockingUnlockSeqAlt.TabIndex = 5
        Me.chkScreenLockingUnlockSeqAlt.Text = "Alt"
        'chkScreenLockingUnlockSeqShift
        Me.chkScreenLockingUnlockSeqShift.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.chkScreenLockingUnlockSeqShift.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.chkScreenLockingUnlockSeqShift.Location = New System.Drawing.Point(163, 78)
        Me.chkScreenLockingUnlockSeqShift.Name = "chkScreenLockingUnlockSeqShift"
        Me.chkScreenLockingUnlockSeqShift.Size = New System.Drawing.Size(50, 16)
        Me.chkScreenLockingUnlockSeqShift.TabIndex = 6
        Me.chkScreenLockingUnlockSeqShift.Text = "Shift"
        'chkScreenLockingUnlockSeqCtrl
        Me.chkScreenLockingUnlockSeqCtrl.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.chkScreenLockingUnlockSeqCtrl.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.chkScreenLockingUnlockSeqCtrl.Location = New System.Drawing.Point(51, 78)
        Me.chkScreenLockingUnlockSeqCtrl.Name = "chkScreenLockingUnlockSeqCtrl"
        Me.chkScreenLockingUnlockSeqCtrl.Size = New System.Drawing.Size(50, 16)
        Me.chkScreenLockingUnlockSeqCtrl.TabIndex = 4
        Me.chkScreenLockingUnlockSeqCtrl.Text = "Ctrl"
        'txtScreenLockingTimeout
        Me.txtScreenLockingTimeout.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.txtScreenLockingTimeout.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.txtScreenLockingTimeout.Location = New System.Drawing.Point(173, 145)
        Me.txtScreenLockingTimeout.MaxLength = 4
        Me.txtScreenLockingTimeout.Name = "txtScreenLockingTimeout"
        Me.txtScreenLockingTimeout.Size = New System.Drawing.Size(26, 20)
        Me.txtScreenLockingTimeout.TabIndex = 9
        Me.txtScreenLockingTimeout.Text = "300"
        Me.txtScreenLockingTimeout.Visible = False
        'chkScreenLockingUponUnlockScreenUseAuthUserForAuditTrail
        Me.chkScreenLockingUponUnlockScreenUseAuthUserForAuditTrail.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.chkScreenLockingUponUnlockScreenUseAuthUserForAuditTrail.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.chkScreenLockingUponUnlockScreenUseAuthUserForAuditTrail.Location = New System.Drawing.Point(25, 42)
        Me.chkScreenLockingUponUnlockScreenUseAuthUserForAuditTrail.Name = "chkScreenLockingUponUnlockScreenUseAuthUserForAuditTrail"
        Me.chkScreenLockingUponUnlockScreenUseAuthUserForAuditTrail.Size = New System.Drawing.Size(279, 16)
        Me.chkScreenLockingUponUnlockScreenUseAuthUserForAuditTrail.TabIndex = 2
        Me.chkScreenLockingUponUnlockScreenUseAuthUserForAuditTrail.Text = "Upon Unlock Screen Use Auth. User for Audit Trail"
        'chkScreenLockingShowOnStartup
        Me.chkScreenLockingShowOnStartup.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.chkScreenLockingShowOnStartup.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.chkScreenLockingShowOnStartup.Location = New System.Drawing.Point(25, 25)
        Me.chkScreenLockingShowOnStartup.Name = "chkScreenLockingShowOnStartup"
        Me.chkScreenLockingShowOnStartup.Size = New System.Drawing.Size(147, 16)
        Me.chkScreenLockingShowOnStartup.TabIndex = 1
        Me.chkScreenLockingShowOnStartup.Text = "Lock the Kiosk on Startup"
        'lblScreenLockingUnlockSeq
        Me.lblScreenLockingUnlockSeq.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.lblScreenLockingUnlockSeq.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.lblScreenLockingUnlockSeq.Location = New System.Drawing.Point(23, 61)
        Me.lblScreenLockingUnlockSeq.Name = "lblScreenLockingUnlockSeq"
        Me.lblScreenLockingUnlockSeq.Size = New System.Drawing.Size(161, 15)
        Me.lblScreenLockingUnlockSeq.TabIndex = 3
        Me.lblScreenLockingUnlockSeq.Text = "Key Sequence to Lock Kiosk"
        'cmbScreenLockingUnlockSeqKey
        Me.cmbScreenLockingUnlockSeqKey.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.cmbScreenLockingUnlockSeqKey.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbScreenLockingUnlockSeqKey.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.cmbScreenLockingUnlockSeqKey.Location = New System.Drawing.Point(219, 76)
        Me.cmbScreenLockingUnlockSeqKey.Name = "cmbScreenLockingUnlockSeqKey"
        Me.cmbScreenLockingUnlockSeqKey.Size = New System.Drawing.Size(73, 21)
        Me.cmbScreenLockingUnlockSeqKey.TabIndex = 7
        'lblScreenLockingTimeoutSec
        Me.lblScreenLockingTimeoutSec.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.lblScreenLockingTimeoutSec.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.lblScreenLockingTimeoutSec.Location = New System.Drawing.Point(202, 148)
        Me.lblScreenLockingTimeoutSec.Name = "lblScreenLockingTimeoutSec"
        Me.lblScreenLockingTimeoutSec.Size = New System.Drawing.Size(43, 15)
        Me.lblScreenLockingTimeoutSec.TabIndex = 10
        Me.lblScreenLockingTimeoutSec.Text = "Seconds"
        Me.lblScreenLockingTimeoutSec.Visible = False
        'lblScreenLockingTimeout
        Me.lblScreenLockingTimeout.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.lblScreenLockingTimeout.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.lblScreenLockingTimeout.Location = New System.Drawing.Point(23, 148)
        Me.lblScreenLockingTimeout.Name = "lblScreenLockingTimeout"
        Me.lblScreenLockingTimeout.Size = New System.Drawing.Size(150, 15)
        Me.lblScreenLockingTimeout.TabIndex = 8
        Me.lblScreenLockingTimeout.Text = "Timeout to Show Lock Screen"
        Me.lblScreenLockingTimeout.Visible = False
        'chkScreenLockingEnabled
        Me.chkScreenLockingEnabled.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.chkScreenLockingEnabled.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.chkScreenLockingEnabled.Location = New System.Drawing.Point(8, 6)
        Me.chkScreenLockingEnabled.Name = "chkScreenLockingEnabled"
        Me.chkScreenLockingEnabled.Size = New System.Drawing.Size(147, 16)
        Me.chkScreenLockingEnabled.TabIndex = 0
        Me.chkScreenLockingEnabled.Text = "Enable Screen Locking"
        'tabStatus
        Me.tabStatus.BackColor = System.Drawing.Color.White
        Me.tabStatus.Controls.Add(Me.cmbShowLocationSelection)
        Me.tabStatus.Controls.Add(Me.chkClearLocationIfStatusIsSetToClear)
        Me.tabStatus.Controls.Add(Me.Label2)
        Me.tabStatus.Controls.Add(Me.chkRequireLocationForStatusUpdate)
        Me.tabStatus.Controls.Add(Me.chkPromptLocationForStatusUpdate)
        Me.tabStatus.Controls.Add(Me.chkShowNotes)
        Me.tabStatus.Controls.Add(Me.chkShowTimeRecords)
        Me.tabStatus.Controls.Add(Me.chkShowUserPicture)
        Me.tabStatus.Controls.Add(Me.chkRequireComment)
        Me.tabStatus.Controls.Add(Me.chkShowPaidUnPaid)
        Me.tabStatus.Controls.Add(Me.chkShowCustomerSelection)
        Me.tabStatus.Controls.Add(Me.lblSec)
        Me.tabStatus.Controls.Add(Me.txtAutoLogOff)
        Me.tabStatus.Controls.Add(Me.lblAutoLogOf)
        Me.tabStatus.Controls.Add(Me.txtComment)
        Me.tabStatus.Controls.Add(Me.lblComment)
        Me.tabStatus.Controls.Add(Me.chkShowLastUpdatedInLoggedIn)
        Me.tabStatus.Controls.Add(Me.chkShowCommentInLoggedIn)
        Me.tabStatus.Location = New System.Drawing.Point(4, 22)
        Me.tabStatus.Name = "tabStatus"
        Me.tabStatus.Size = New System.Drawing.Size(311, 165)
        Me.tabStatus.TabIndex = 2
        Me.tabStatus.Text = "Status"
        Me.tabStatus.UseVisualStyleBackColor = True
        'cmbShowLocationSelection
        Me.cmbShowLocationSelection.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.cmbShowLocationSelection.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbShowLocationSelection.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.cmbShowLocationSelection.Location = New System.Drawing.Point(208, 38)
        Me.cmbShowLocationSelection.Name = "cmbShowLocationSelection"
        Me.cmbShowLocationSelection.Size = New System.Drawing.Size(90, 21)
        Me.cmbShowLocationSelection.TabIndex = 9
        'chkClearLocationIfStatusIsSetToClear
        Me.chkClearLocationIfStatusIsSetToClear.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.chkClearLocationIfStatusIsSetToClear.Enabled = False
        Me.chkClearLocationIfStatusIsSetToClear.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.chkClearLocationIfStatusIsSetToClear.Location = New System.Drawing.Point(174, 86)
        Me.chkClearLocationIfStatusIsSetToClear.Name = "chkClearLocationIfStatusIsSetToClear"
        Me.chkClearLocationIfStatusIsSetToClear.Size = New System.Drawing.Size(130, 16)
        Me.chkClearLocationIfStatusIsSetToClear.TabIndex = 12
        Me.chkClearLocationIfStatusIsSetToClear.Text = "Clear location if status is set to clear"
        'Label2
        Me.Label2.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.Label2.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.Label2.Location = New System.Drawing.Point(156, 39)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(52, 15)
        Me.Label2.TabIndex = 19
        Me.Label2.Text = "Default Location"
        'chkRequireLocationForStatusUpdate
        Me.chkRequireLocationForStatusUpdate.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.chkRequireLocationForStatusUpdate.Enabled = False
        Me.chkRequireLocationForStatusUpdate.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.chkRequireLocationForStatusUpdate.Location = New System.Drawing.Point(174, 70)
        Me.chkRequireLocationForStatusUpdate.Name = "chkRequireLocationForStatusUpdate"
        Me.chkRequireLocationForStatusUpdate.Size = New System.Drawing.Size(130, 16)
        Me.chkRequireLocationForStatusUpdate.TabIndex = 11
        Me.chkRequireLocationForStatusUpdate.Text = "Require Location when Changing Status"
        'chkPromptLocationForStatusUpdate
        Me.chkPromptLocationForStatusUpdate.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.chkPromptLocationForStatusUpdate.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.chkPromptLocationForStatusUpdate.Location = New System.Drawing.Point(157, 55)
        Me.chkPromptLocationForStatusUpdate.Name = "chkPromptLocationForStatusUpdate"
        Me.chkPromptLocationForStatusUpdate.Size = New System.Drawing.Size(150, 16)
        Me.chkPromptLocationForStatusUpdate.TabIndex = 10
        Me.chkPromptLocationForStatusUpdate.Text = "Prompt for Location when Changing Status"
        'chkShowNotes
        Me.chkShowNotes.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.chkShowNotes.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.chkShowNotes.Location = New System.Drawing.Point(3, 150)
        Me.chkShowNotes.Name = "chkShowNotes"
        Me.chkShowNotes.Size = New System.Drawing.Size(146, 16)
        Me.chkShowNotes.TabIndex = 8
        Me.chkShowNotes.Text = "Show Notes Button when Changing Status"
        'chkShowTimeRecords
        Me.chkShowTimeRecords.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.chkShowTimeRecords.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.chkShowTimeRecords.Location = New System.Drawing.Point(157, 102)
        Me.chkShowTimeRecords.Name = "chkShowTimeRecords"
        Me.chkShowTimeRecords.Size = New System.Drawing.Size(130, 16)
        Me.chkShowTimeRecords.TabIndex = 13
        Me.chkShowTimeRecords.Text = "Show Time Records"
        'chkShowUserPicture
        Me.chkShowUserPicture.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.chkShowUserPicture.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.chkShowUserPicture.Location = New System.Drawing.Point(3, 70)
        Me.chkShowUserPicture.Name = "chkShowUserPicture"
        Me.chkShowUserPicture.Size = New System.Drawing.Size(130, 16)
        Me.chkShowUserPicture.TabIndex = 3
        Me.chkShowUserPicture.Text = "Show User Picture"
        'chkRequireComment
        Me.chkRequireComment.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.chkRequireComment.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.chkRequireComment.Location = New System.Drawing.Point(3, 134)
        Me.chkRequireComment.Name = "chkRequireComment"
        Me.chkRequireComment.Size = New System.Drawing.Size(146, 16)
        Me.chkRequireComment.TabIndex = 7
        Me.chkRequireComment.Text = "Require Comment when Changing Status"
        'chkShowPaidUnPaid
        Me.chkShowPaidUnPaid.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.chkShowPaidUnPaid.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.chkShowPaidUnPaid.Location = New System.Drawing.Point(3, 118)
        Me.chkShowPaidUnPaid.Name = "chkShowPaidUnPaid"
        Me.chkShowPaidUnPaid.Size = New System.Drawing.Size(146, 16)
        Me.chkShowPaidUnPaid.TabIndex = 6
        Me.chkShowPaidUnPaid.Text = "Show Paid/Unpaid in Other Status Screen"
        'chkShowCustomerSelection
        Me.chkShowCustomerSelection.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.chkShowCustomerSelection.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.chkShowCustomerSelection.Location = New System.Drawing.Point(3, 54)
        Me.chkShowCustomerSelection.Name = "chkShowCustomerSelection"
        Me.chkShowCustomerSelection.Size = New System.Drawing.Size(150, 16)
        Me.chkShowCustomerSelection.TabIndex = 2
        Me.chkShowCustomerSelection.Text = "Customer Selection"
        'lblSec
        Me.lblSec.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.lblSec.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.lblSec.Location = New System.Drawing.Point(108, 39)
        Me.lblSec.Name = "lblSec"
        Me.lblSec.Size = New System.Drawing.Size(43, 15)
        Me.lblSec.TabIndex = 14
        Me.lblSec.Text = "Seconds"
        'txtAutoLogOff
        Me.txtAutoLogOff.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.txtAutoLogOff.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.txtAutoLogOff.Location = New System.Drawing.Point(89, 38)
        Me.txtAutoLogOff.MaxLength = 4
        Me.txtAutoLogOff.Name = "txtAutoLogOff"
        Me.txtAutoLogOff.Size = New System.Drawing.Size(21, 20)
        Me.txtAutoLogOff.TabIndex = 1
        Me.txtAutoLogOff.Text = "60"
        'lblAutoLogOf
        Me.lblAutoLogOf.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.lblAutoLogOf.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.lblAutoLogOf.Location = New System.Drawing.Point(3, 39)
        Me.lblAutoLogOf.Name = "lblAutoLogOf"
        Me.lblAutoLogOf.Size = New System.Drawing.Size(89, 15)
        Me.lblAutoLogOf.TabIndex = 15
        Me.lblAutoLogOf.Text = "Automatic logoff user after:"
        'txtComment
        Me.txtComment.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.txtComment.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.txtComment.Location = New System.Drawing.Point(3, 16)
        Me.txtComment.MaxLength = 100
        Me.txtComment.Name = "txtComment"
        Me.InitializeComponentPart2()
        Me.InitializeComponentPart3()
        Me.InitializeComponentPart4()
    End Sub

End Class
