Partial Class frmAdmin
    Inherits frmBase

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponentPart5()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmAdmin))
        Me.tabIDScanner.Controls.Add(Me.gbBack)
        Me.tabIDScanner.Controls.Add(Me.lblPicFromIdImage)
        Me.tabIDScanner.Controls.Add(Me.chkCR5400SendImage)
        Me.tabIDScanner.Controls.Add(Me.chk2DOnly)
        Me.tabIDScanner.Controls.Add(Me.collectGovernmentID)
        Me.tabIDScanner.Controls.Add(Me.chkEnableCR5400)
        Me.tabIDScanner.Controls.Add(Me.chkEnableCR5400Logging)
        Me.tabIDScanner.Controls.Add(Me.chkStartCR5400OnStartup)
        Me.tabIDScanner.Controls.Add(Me.cmdStartStopCR5400)
        Me.tabIDScanner.Location = New System.Drawing.Point(4, 21)
        Me.tabIDScanner.Name = "tabIDScanner"
        Me.tabIDScanner.Padding = New System.Windows.Forms.Padding(3)
        Me.tabIDScanner.Size = New System.Drawing.Size(425, 177)
        Me.tabIDScanner.TabIndex = 17
        Me.tabIDScanner.Text = "ID Scanner"
        '
        'cmbPicFromIdImage
        '
        Me.cmbPicFromIdImage.BackColor = System.Drawing.SystemColors.Window
        Me.cmbPicFromIdImage.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbPicFromIdImage.Font = New System.Drawing.Font("Muli", 8.25!, System.Drawing.FontStyle.Bold)
        Me.cmbPicFromIdImage.FormattingEnabled = True
        Me.cmbPicFromIdImage.Items.AddRange(New Object() {"None of these", "Cropped photo", "Entire front", "Entire back"})
        Me.cmbPicFromIdImage.Location = New System.Drawing.Point(205, 86)
        Me.cmbPicFromIdImage.Name = "cmbPicFromIdImage"
        Me.cmbPicFromIdImage.Size = New System.Drawing.Size(60, 24)
        Me.cmbPicFromIdImage.TabIndex = 5
        '
        'gbCropped
        '
        Me.gbCropped.Controls.Add(Me.chkOnlyIfNewer_Cropped)
        Me.gbCropped.Controls.Add(Me.chkReplaceExisting_Cropped)
        Me.gbCropped.Controls.Add(Me.chkStoreImage_Cropped)
        Me.gbCropped.Font = New System.Drawing.Font("Muli", 8.25!, System.Drawing.FontStyle.Bold)
        Me.gbCropped.Location = New System.Drawing.Point(30, 93)
        Me.gbCropped.Name = "gbCropped"
        Me.gbCropped.Size = New System.Drawing.Size(358, 25)
        Me.gbCropped.TabIndex = 7
        Me.gbCropped.TabStop = False
        Me.gbCropped.Text = "Cropped image of the government ID"
        '
        'chkOnlyIfNewer_Cropped
        '
        Me.chkOnlyIfNewer_Cropped.AutoSize = True
        Me.chkOnlyIfNewer_Cropped.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.chkOnlyIfNewer_Cropped.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.chkOnlyIfNewer_Cropped.Checked = False
        Me.chkOnlyIfNewer_Cropped.Font = New System.Drawing.Font("Muli", 9.0!, System.Drawing.FontStyle.Bold)
        Me.chkOnlyIfNewer_Cropped.Location = New System.Drawing.Point(184, 10)
        Me.chkOnlyIfNewer_Cropped.Margin = New System.Windows.Forms.Padding(0)
        Me.chkOnlyIfNewer_Cropped.MaximumSize = New System.Drawing.Size(325, 100)
        Me.chkOnlyIfNewer_Cropped.MinimumSize = New System.Drawing.Size(96, 12)
        Me.chkOnlyIfNewer_Cropped.Name = "chkOnlyIfNewer_Cropped"
        Me.chkOnlyIfNewer_Cropped.Size = New System.Drawing.Size(149, 20)
        Me.chkOnlyIfNewer_Cropped.TabIndex = 6
        Me.chkOnlyIfNewer_Cropped.Text = "Replace If Newer"
        '
        'chkReplaceExisting_Cropped
        '
        Me.chkReplaceExisting_Cropped.AutoSize = True
        Me.chkReplaceExisting_Cropped.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.chkReplaceExisting_Cropped.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.chkReplaceExisting_Cropped.Checked = False
        Me.chkReplaceExisting_Cropped.Font = New System.Drawing.Font("Muli", 9.0!, System.Drawing.FontStyle.Bold)
        Me.chkReplaceExisting_Cropped.Location = New System.Drawing.Point(93, 10)
        Me.chkReplaceExisting_Cropped.Margin = New System.Windows.Forms.Padding(0)
        Me.chkReplaceExisting_Cropped.MaximumSize = New System.Drawing.Size(325, 100)
        Me.chkReplaceExisting_Cropped.MinimumSize = New System.Drawing.Size(96, 12)
        Me.chkReplaceExisting_Cropped.Name = "chkReplaceExisting_Cropped"
        Me.chkReplaceExisting_Cropped.Size = New System.Drawing.Size(142, 20)
        Me.chkReplaceExisting_Cropped.TabIndex = 6
        Me.chkReplaceExisting_Cropped.Text = "Replace existing"
        '
        'chkStoreImage_Cropped
        '
        Me.chkStoreImage_Cropped.AutoSize = True
        Me.chkStoreImage_Cropped.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.chkStoreImage_Cropped.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.chkStoreImage_Cropped.Checked = False
        Me.chkStoreImage_Cropped.Font = New System.Drawing.Font("Muli", 9.0!, System.Drawing.FontStyle.Bold)
        Me.chkStoreImage_Cropped.Location = New System.Drawing.Point(22, 10)
        Me.chkStoreImage_Cropped.Margin = New System.Windows.Forms.Padding(0)
        Me.chkStoreImage_Cropped.MaximumSize = New System.Drawing.Size(325, 100)
        Me.chkStoreImage_Cropped.MinimumSize = New System.Drawing.Size(96, 12)
        Me.chkStoreImage_Cropped.Name = "chkStoreImage_Cropped"
        Me.chkStoreImage_Cropped.Size = New System.Drawing.Size(120, 20)
        Me.chkStoreImage_Cropped.TabIndex = 5
        Me.chkStoreImage_Cropped.Text = "Store Image"
        '
        'gbFront
        '
        Me.gbFront.Controls.Add(Me.chkOnlyIfNewer_Front)
        Me.gbFront.Controls.Add(Me.chkReplaceExisting_Front)
        Me.gbFront.Controls.Add(Me.chkStoreImage_Front)
        Me.gbFront.Font = New System.Drawing.Font("Muli", 8.25!, System.Drawing.FontStyle.Bold)
        Me.gbFront.Location = New System.Drawing.Point(30, 120)
        Me.gbFront.Name = "gbFront"
        Me.gbFront.Size = New System.Drawing.Size(358, 23)
        Me.gbFront.TabIndex = 7
        Me.gbFront.TabStop = False
        Me.gbFront.Text = "Front image of the government ID"
        '
        'chkOnlyIfNewer_Front
        '
        Me.chkOnlyIfNewer_Front.AutoSize = True
        Me.chkOnlyIfNewer_Front.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.chkOnlyIfNewer_Front.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.chkOnlyIfNewer_Front.Checked = False
        Me.chkOnlyIfNewer_Front.Font = New System.Drawing.Font("Muli", 9.0!, System.Drawing.FontStyle.Bold)
        Me.chkOnlyIfNewer_Front.Location = New System.Drawing.Point(184, 10)
        Me.chkOnlyIfNewer_Front.Margin = New System.Windows.Forms.Padding(0)
        Me.chkOnlyIfNewer_Front.MaximumSize = New System.Drawing.Size(325, 100)
        Me.chkOnlyIfNewer_Front.MinimumSize = New System.Drawing.Size(96, 12)
        Me.chkOnlyIfNewer_Front.Name = "chkOnlyIfNewer_Front"
        Me.chkOnlyIfNewer_Front.Size = New System.Drawing.Size(149, 20)
        Me.chkOnlyIfNewer_Front.TabIndex = 6
        Me.chkOnlyIfNewer_Front.Text = "Replace If Newer"
        '
        'chkReplaceExisting_Front
        '
        Me.chkReplaceExisting_Front.AutoSize = True
        Me.chkReplaceExisting_Front.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.chkReplaceExisting_Front.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.chkReplaceExisting_Front.Checked = False
        Me.chkReplaceExisting_Front.Font = New System.Drawing.Font("Muli", 9.0!, System.Drawing.FontStyle.Bold)
        Me.chkReplaceExisting_Front.Location = New System.Drawing.Point(81, 10)
        Me.chkReplaceExisting_Front.Margin = New System.Windows.Forms.Padding(0)
        Me.chkReplaceExisting_Front.MaximumSize = New System.Drawing.Size(325, 100)
        Me.chkReplaceExisting_Front.MinimumSize = New System.Drawing.Size(96, 12)
        Me.chkReplaceExisting_Front.Name = "chkReplaceExisting_Front"
        Me.chkReplaceExisting_Front.Size = New System.Drawing.Size(142, 20)
        Me.chkReplaceExisting_Front.TabIndex = 6
        Me.chkReplaceExisting_Front.Text = "Replace existing"
        '
        'chkStoreImage_Front
        '
        Me.chkStoreImage_Front.AutoSize = True
        Me.chkStoreImage_Front.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.chkStoreImage_Front.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.chkStoreImage_Front.Checked = False
        Me.chkStoreImage_Front.Font = New System.Drawing.Font("Muli", 9.0!, System.Drawing.FontStyle.Bold)
        Me.chkStoreImage_Front.Location = New System.Drawing.Point(10, 10)
        Me.chkStoreImage_Front.Margin = New System.Windows.Forms.Padding(0)
        Me.chkStoreImage_Front.MaximumSize = New System.Drawing.Size(325, 100)
        Me.chkStoreImage_Front.MinimumSize = New System.Drawing.Size(96, 12)
        Me.chkStoreImage_Front.Name = "chkStoreImage_Front"
        Me.chkStoreImage_Front.Size = New System.Drawing.Size(120, 20)
        Me.chkStoreImage_Front.TabIndex = 5
        Me.chkStoreImage_Front.Text = "Store Image"
        '
        'gbBack
        '
        Me.gbBack.Controls.Add(Me.chkOnlyIfNewer_Back)
        Me.gbBack.Controls.Add(Me.chkReplaceExisting_Back)
        Me.gbBack.Controls.Add(Me.chkStoreImage_Back)
        Me.gbBack.Font = New System.Drawing.Font("Muli", 8.25!, System.Drawing.FontStyle.Bold)
        Me.gbBack.Location = New System.Drawing.Point(30, 144)
        Me.gbBack.Name = "gbBack"
        Me.gbBack.Size = New System.Drawing.Size(358, 24)
        Me.gbBack.TabIndex = 7
        Me.gbBack.TabStop = False
        Me.gbBack.Text = "Back image of the government ID"
        '
        'chkOnlyIfNewer_Back
        '
        Me.chkOnlyIfNewer_Back.AutoSize = True
        Me.chkOnlyIfNewer_Back.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.chkOnlyIfNewer_Back.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.chkOnlyIfNewer_Back.Checked = False
        Me.chkOnlyIfNewer_Back.Font = New System.Drawing.Font("Muli", 9.0!, System.Drawing.FontStyle.Bold)
        Me.chkOnlyIfNewer_Back.Location = New System.Drawing.Point(184, 10)
        Me.chkOnlyIfNewer_Back.Margin = New System.Windows.Forms.Padding(0)
        Me.chkOnlyIfNewer_Back.MaximumSize = New System.Drawing.Size(325, 100)
        Me.chkOnlyIfNewer_Back.MinimumSize = New System.Drawing.Size(96, 12)
        Me.chkOnlyIfNewer_Back.Name = "chkOnlyIfNewer_Back"
        Me.chkOnlyIfNewer_Back.Size = New System.Drawing.Size(149, 20)
        Me.chkOnlyIfNewer_Back.TabIndex = 6
        Me.chkOnlyIfNewer_Back.Text = "Replace If Newer"
        '
        'chkReplaceExisting_Back
        '
        Me.chkReplaceExisting_Back.AutoSize = True
        Me.chkReplaceExisting_Back.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.chkReplaceExisting_Back.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.chkReplaceExisting_Back.Checked = False
        Me.chkReplaceExisting_Back.Font = New System.Drawing.Font("Muli", 9.0!, System.Drawing.FontStyle.Bold)
        Me.chkReplaceExisting_Back.Location = New System.Drawing.Point(81, 10)
        Me.chkReplaceExisting_Back.Margin = New System.Windows.Forms.Padding(0)
        Me.chkReplaceExisting_Back.MaximumSize = New System.Drawing.Size(325, 100)
        Me.chkReplaceExisting_Back.MinimumSize = New System.Drawing.Size(96, 12)
        Me.chkReplaceExisting_Back.Name = "chkReplaceExisting_Back"
        Me.chkReplaceExisting_Back.Size = New System.Drawing.Size(142, 20)
        Me.chkReplaceExisting_Back.TabIndex = 6
        Me.chkReplaceExisting_Back.Text = "Replace existing"
        '
        'chkStoreImage_Back
        '
        Me.chkStoreImage_Back.AutoSize = True
        Me.chkStoreImage_Back.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.chkStoreImage_Back.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.chkStoreImage_Back.Checked = False
        Me.chkStoreImage_Back.Font = New System.Drawing.Font("Muli", 9.0!, System.Drawing.FontStyle.Bold)
        Me.chkStoreImage_Back.Location = New System.Drawing.Point(10, 10)
        Me.chkStoreImage_Back.Margin = New System.Windows.Forms.Padding(0)
        Me.chkStoreImage_Back.MaximumSize = New System.Drawing.Size(325, 100)
        Me.chkStoreImage_Back.MinimumSize = New System.Drawing.Size(96, 12)
        Me.chkStoreImage_Back.Name = "chkStoreImage_Back"
        Me.chkStoreImage_Back.Size = New System.Drawing.Size(120, 20)
        Me.chkStoreImage_Back.TabIndex = 5
        Me.chkStoreImage_Back.Text = "Store Image"
        '
        'lblPicFromIdImage
        '
        Me.lblPicFromIdImage.AutoSize = True
        Me.lblPicFromIdImage.CausesValidation = False
        Me.lblPicFromIdImage.Location = New System.Drawing.Point(205, 77)
        Me.lblPicFromIdImage.MaximumSize = New System.Drawing.Size(500, 100)
        Me.lblPicFromIdImage.Name = "lblPicFromIdImage"
        Me.lblPicFromIdImage.Size = New System.Drawing.Size(157, 12)
        Me.lblPicFromIdImage.TabIndex = 6
        Me.lblPicFromIdImage.Text = "Set this as the primary picture"
        Me.lblPicFromIdImage.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'chkCR5400SendImage
        '
        Me.chkCR5400SendImage.AutoSize = True
        Me.chkCR5400SendImage.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.chkCR5400SendImage.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.chkCR5400SendImage.Checked = False
        Me.chkCR5400SendImage.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkCR5400SendImage.Location = New System.Drawing.Point(52, 81)
        Me.chkCR5400SendImage.Margin = New System.Windows.Forms.Padding(0)
        Me.chkCR5400SendImage.MaximumSize = New System.Drawing.Size(225, 24)
        Me.chkCR5400SendImage.MinimumSize = New System.Drawing.Size(96, 12)
        Me.chkCR5400SendImage.Name = "chkCR5400SendImage"
        Me.chkCR5400SendImage.Size = New System.Drawing.Size(178, 15)
        Me.chkCR5400SendImage.TabIndex = 4
        Me.chkCR5400SendImage.Text = "CR5400: Record image"
        '
        'chk2DOnly
        '
        Me.chk2DOnly.AutoSize = True
        Me.chk2DOnly.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.chk2DOnly.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.chk2DOnly.Checked = False
        Me.chk2DOnly.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chk2DOnly.Location = New System.Drawing.Point(31, 33)
        Me.chk2DOnly.Margin = New System.Windows.Forms.Padding(0)
        Me.chk2DOnly.MaximumSize = New System.Drawing.Size(200, 24)
        Me.chk2DOnly.MinimumSize = New System.Drawing.Size(96, 12)
        Me.chk2DOnly.Name = "chk2DOnly"
        Me.chk2DOnly.Size = New System.Drawing.Size(181, 15)
        Me.chk2DOnly.TabIndex = 0
        Me.chk2DOnly.Text = "Only allow 2D barcodes"
        '
        'collectGovernmentID
        '
        Me.collectGovernmentID.AutoSize = True
        Me.collectGovernmentID.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.collectGovernmentID.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.collectGovernmentID.Checked = False
        Me.collectGovernmentID.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.collectGovernmentID.Location = New System.Drawing.Point(31, 49)
        Me.collectGovernmentID.Margin = New System.Windows.Forms.Padding(0)
        Me.collectGovernmentID.MaximumSize = New System.Drawing.Size(350, 24)
        Me.collectGovernmentID.MinimumSize = New System.Drawing.Size(96, 12)
        Me.collectGovernmentID.Name = "collectGovernmentID"
        Me.collectGovernmentID.Size = New System.Drawing.Size(348, 15)
        Me.collectGovernmentID.TabIndex = 1
        Me.collectGovernmentID.Text = "Collect Government ID on barcode or document scan"
        '
        'chkEnableCR5400
        '
        Me.chkEnableCR5400.AutoSize = True
        Me.chkEnableCR5400.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.chkEnableCR5400.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.chkEnableCR5400.Checked = False
        Me.chkEnableCR5400.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkEnableCR5400.Location = New System.Drawing.Point(31, 65)
        Me.chkEnableCR5400.Margin = New System.Windows.Forms.Padding(0)
        Me.chkEnableCR5400.MaximumSize = New System.Drawing.Size(225, 24)
        Me.chkEnableCR5400.MinimumSize = New System.Drawing.Size(96, 12)
        Me.chkEnableCR5400.Name = "chkEnableCR5400"
        Me.chkEnableCR5400.Size = New System.Drawing.Size(225, 15)
        Me.chkEnableCR5400.TabIndex = 2
        Me.chkEnableCR5400.Text = "Enable CR5400 license scanner"
        '
        'chkEnableCR5400Logging
        '
        Me.chkEnableCR5400Logging.AutoSize = True
        Me.chkEnableCR5400Logging.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.chkEnableCR5400Logging.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.chkEnableCR5400Logging.Checked = False
        Me.chkEnableCR5400Logging.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkEnableCR5400Logging.Location = New System.Drawing.Point(110, 172)
        Me.chkEnableCR5400Logging.Margin = New System.Windows.Forms.Padding(0)
        Me.chkEnableCR5400Logging.MaximumSize = New System.Drawing.Size(225, 24)
        Me.chkEnableCR5400Logging.MinimumSize = New System.Drawing.Size(96, 12)
        Me.chkEnableCR5400Logging.Name = "chkEnableCR5400Logging"
        Me.chkEnableCR5400Logging.Size = New System.Drawing.Size(131, 15)
        Me.chkEnableCR5400Logging.TabIndex = 2
        Me.chkEnableCR5400Logging.Text = "Enable logging"
        '
        'chkStartCR5400OnStartup
        '
        Me.chkStartCR5400OnStartup.AutoSize = True
        Me.chkStartCR5400OnStartup.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.chkStartCR5400OnStartup.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.chkStartCR5400OnStartup.Checked = False
        Me.chkStartCR5400OnStartup.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkStartCR5400OnStartup.Location = New System.Drawing.Point(206, 172)
        Me.chkStartCR5400OnStartup.Margin = New System.Windows.Forms.Padding(0)
        Me.chkStartCR5400OnStartup.MaximumSize = New System.Drawing.Size(225, 24)
        Me.chkStartCR5400OnStartup.MinimumSize = New System.Drawing.Size(96, 12)
        Me.chkStartCR5400OnStartup.Name = "chkStartCR5400OnStartup"
        Me.chkStartCR5400OnStartup.Size = New System.Drawing.Size(188, 15)
        Me.chkStartCR5400OnStartup.TabIndex = 2
        Me.chkStartCR5400OnStartup.Text = "Start scanner on start up"
        '
        'cmdStartStopCR5400
        '
        Me.cmdStartStopCR5400.BackColor = System.Drawing.Color.FromArgb(CType(CType(8, Byte), Integer), CType(CType(65, Byte), Integer), CType(CType(120, Byte), Integer))
        Me.cmdStartStopCR5400.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdStartStopCR5400.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdStartStopCR5400.ForeColor = System.Drawing.Color.White
        Me.cmdStartStopCR5400.Location = New System.Drawing.Point(31, 170)
        Me.cmdStartStopCR5400.MaximumSize = New System.Drawing.Size(55, 20)
        Me.cmdStartStopCR5400.Name = "cmdStartStopCR5400"
        Me.cmdStartStopCR5400.Size = New System.Drawing.Size(55, 20)
        Me.cmdStartStopCR5400.TabIndex = 0
        Me.cmdStartStopCR5400.Text = "Start Scanner"
        Me.cmdStartStopCR5400.UseVisualStyleBackColor = False
        '
        'tabLanguages
        '
        Me.tabLanguages.BackColor = System.Drawing.Color.White
        Me.tabLanguages.Controls.Add(Me.chkShowLanguageForStaff)
        Me.tabLanguages.Controls.Add(Me.chkShowLanguageButton)
        Me.tabLanguages.Controls.Add(Me.cmbSecondLanguage)
        Me.tabLanguages.Controls.Add(Me.lblSecondaryLaguage)
        Me.tabLanguages.Location = New System.Drawing.Point(4, 21)
        Me.tabLanguages.Name = "tabLanguages"
        Me.tabLanguages.Size = New System.Drawing.Size(425, 177)
        Me.tabLanguages.TabIndex = 18
        Me.tabLanguages.Text = "Languages"
        '
        'chkShowLanguageForStaff
        '
        Me.chkShowLanguageForStaff.AutoSize = True
        Me.chkShowLanguageForStaff.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.chkShowLanguageForStaff.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.chkShowLanguageForStaff.Checked = False
        Me.chkShowLanguageForStaff.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkShowLanguageForStaff.Location = New System.Drawing.Point(90, 86)
        Me.chkShowLanguageForStaff.Margin = New System.Windows.Forms.Padding(0)
        Me.chkShowLanguageForStaff.MaximumSize = New System.Drawing.Size(250, 24)
        Me.chkShowLanguageForStaff.MinimumSize = New System.Drawing.Size(96, 12)
        Me.chkShowLanguageForStaff.Name = "chkShowLanguageForStaff"
        Me.chkShowLanguageForStaff.Size = New System.Drawing.Size(250, 15)
        Me.chkShowLanguageForStaff.TabIndex = 3
        Me.chkShowLanguageForStaff.Text = "Show Language Selection for Staff Questions"
        '
        'chkShowLanguageButton
        '
        Me.chkShowLanguageButton.AutoSize = True
        Me.chkShowLanguageButton.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.chkShowLanguageButton.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.chkShowLanguageButton.Checked = False
        Me.chkShowLanguageButton.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkShowLanguageButton.Location = New System.Drawing.Point(90, 55)
        Me.chkShowLanguageButton.Margin = New System.Windows.Forms.Padding(0)
        Me.chkShowLanguageButton.MaximumSize = New System.Drawing.Size(200, 24)
        Me.chkShowLanguageButton.MinimumSize = New System.Drawing.Size(96, 12)
        Me.chkShowLanguageButton.Name = "chkShowLanguageButton"
        Me.chkShowLanguageButton.Size = New System.Drawing.Size(200, 15)
        Me.chkShowLanguageButton.TabIndex = 0
        Me.chkShowLanguageButton.Text = "Show Language Selection button"
        '
        'cmbSecondLanguage
        '
        Me.cmbSecondLanguage.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbSecondLanguage.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbSecondLanguage.FormattingEnabled = True
        Me.cmbSecondLanguage.Location = New System.Drawing.Point(186, 72)
        Me.cmbSecondLanguage.Name = "cmbSecondLanguage"
        Me.cmbSecondLanguage.Size = New System.Drawing.Size(128, 21)
        Me.cmbSecondLanguage.TabIndex = 2
        '
        'lblSecondaryLaguage
        '
        Me.lblSecondaryLaguage.AutoSize = True
        Me.lblSecondaryLaguage.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSecondaryLaguage.Location = New System.Drawing.Point(64, 72)
        Me.lblSecondaryLaguage.MaximumSize = New System.Drawing.Size(121, 14)
        Me.lblSecondaryLaguage.MinimumSize = New System.Drawing.Size(121, 14)
        Me.lblSecondaryLaguage.Name = "lblSecondaryLaguage"
        Me.lblSecondaryLaguage.Size = New System.Drawing.Size(121, 14)
        Me.lblSecondaryLaguage.TabIndex = 1
        Me.lblSecondaryLaguage.Text = "Secondary Language"
        Me.lblSecondaryLaguage.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'tabSummaryPage
        '
        Me.tabSummaryPage.BackColor = System.Drawing.Color.White
        Me.tabSummaryPage.Controls.Add(Me.btnGuestBrowseForSummaryPage)
        Me.tabSummaryPage.Controls.Add(Me.lblGuestSummaryWebsite)
        Me.tabSummaryPage.Controls.Add(Me.txtGuestSummaryPageLocation)
        Me.tabSummaryPage.Controls.Add(Me.chkGuestSummaryEnabled)
        Me.tabSummaryPage.Location = New System.Drawing.Point(4, 21)
        Me.tabSummaryPage.Name = "tabSummaryPage"
        Me.tabSummaryPage.Padding = New System.Windows.Forms.Padding(3)
        Me.tabSummaryPage.Size = New System.Drawing.Size(425, 177)
        Me.tabSummaryPage.TabIndex = 20
        Me.tabSummaryPage.Text = "Summary Page"
        '
        'btnGuestBrowseForSummaryPage
        '
        Me.btnGuestBrowseForSummaryPage.BackColor = System.Drawing.Color.FromArgb(CType(CType(8, Byte), Integer), CType(CType(65, Byte), Integer), CType(CType(120, Byte), Integer))
        Me.btnGuestBrowseForSummaryPage.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.btnGuestBrowseForSummaryPage.FlatAppearance.BorderSize = 0
        Me.btnGuestBrowseForSummaryPage.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnGuestBrowseForSummaryPage.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnGuestBrowseForSummaryPage.ForeColor = System.Drawing.Color.White
        Me.btnGuestBrowseForSummaryPage.Location = New System.Drawing.Point(324, 50)
        Me.btnGuestBrowseForSummaryPage.MaximumSize = New System.Drawing.Size(55, 15)
        Me.btnGuestBrowseForSummaryPage.MinimumSize = New System.Drawing.Size(55, 15)
        Me.btnGuestBrowseForSummaryPage.Name = "btnGuestBrowseForSummaryPage"
        Me.btnGuestBrowseForSummaryPage.Size = New System.Drawing.Size(55, 15)
        Me.btnGuestBrowseForSummaryPage.TabIndex = 2
        Me.btnGuestBrowseForSummaryPage.Text = "Browse"
        Me.btnGuestBrowseForSummaryPage.UseVisualStyleBackColor = False
        '
        'lblGuestSummaryWebsite
        '
        Me.lblGuestSummaryWebsite.AutoSize = True
        Me.lblGuestSummaryWebsite.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblGuestSummaryWebsite.Location = New System.Drawing.Point(19, 51)
        Me.lblGuestSummaryWebsite.MaximumSize = New System.Drawing.Size(122, 14)
        Me.lblGuestSummaryWebsite.MinimumSize = New System.Drawing.Size(122, 14)
        Me.lblGuestSummaryWebsite.Name = "lblGuestSummaryWebsite"
        Me.lblGuestSummaryWebsite.Size = New System.Drawing.Size(122, 14)
        Me.lblGuestSummaryWebsite.TabIndex = 1
        Me.lblGuestSummaryWebsite.Text = "Website/File Location"
        Me.lblGuestSummaryWebsite.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'txtGuestSummaryPageLocation
        '
        Me.txtGuestSummaryPageLocation.AllowDrop = True
        Me.txtGuestSummaryPageLocation.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtGuestSummaryPageLocation.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtGuestSummaryPageLocation.Location = New System.Drawing.Point(143, 51)
        Me.txtGuestSummaryPageLocation.Name = "txtGuestSummaryPageLocation"
        Me.txtGuestSummaryPageLocation.Size = New System.Drawing.Size(173, 20)
        Me.txtGuestSummaryPageLocation.TabIndex = 3
        '
        'chkGuestSummaryEnabled
        '
        Me.chkGuestSummaryEnabled.AutoSize = True
        Me.chkGuestSummaryEnabled.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.chkGuestSummaryEnabled.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.chkGuestSummaryEnabled.Checked = False
        Me.chkGuestSummaryEnabled.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkGuestSummaryEnabled.Location = New System.Drawing.Point(40, 34)
        Me.chkGuestSummaryEnabled.Margin = New System.Windows.Forms.Padding(0)
        Me.chkGuestSummaryEnabled.MaximumSize = New System.Drawing.Size(260, 24)
        Me.chkGuestSummaryEnabled.MinimumSize = New System.Drawing.Size(96, 12)
        Me.chkGuestSummaryEnabled.Name = "chkGuestSummaryEnabled"
        Me.chkGuestSummaryEnabled.Size = New System.Drawing.Size(260, 15)
        Me.chkGuestSummaryEnabled.TabIndex = 0
        Me.chkGuestSummaryEnabled.Text = "Show Summary Page after Confirmation Page"
        '
        'tabScreeningSettings
        '
        Me.tabScreeningSettings.BackColor = System.Drawing.Color.White
        Me.tabScreeningSettings.Controls.Add(Me.txtForwardAddress)
        Me.tabScreeningSettings.Controls.Add(Me.lblForwardAddress)
        Me.tabScreeningSettings.Controls.Add(Me.txtTempServicePort)
        Me.tabScreeningSettings.Controls.Add(Me.cmbFailStatusSysStaff)
        Me.tabScreeningSettings.Controls.Add(Me.cmbFailStatusSysGuest)
        Me.tabScreeningSettings.Controls.Add(Me.cmbPassStatusSysStaff)
        Me.tabScreeningSettings.Controls.Add(Me.cmbPassStatusSysGuest)
        Me.tabScreeningSettings.Controls.Add(Me.lblStaffPass)
        Me.tabScreeningSettings.Controls.Add(Me.lblGuestPassed)
        Me.tabScreeningSettings.Controls.Add(Me.nudMinTemp)
        Me.tabScreeningSettings.Controls.Add(Me.lblStaffFailed)
        Me.tabScreeningSettings.Controls.Add(Me.lblGuestFailed)
        Me.tabScreeningSettings.Controls.Add(Me.txtScreeningAlertEmail)
        Me.tabScreeningSettings.Controls.Add(Me.lblScreeningAlertEmail)
        Me.tabScreeningSettings.Controls.Add(Me.lblTempServicePort)
        Me.tabScreeningSettings.Controls.Add(Me.chkAllowManualTempEntry)
        Me.tabScreeningSettings.Controls.Add(Me.nudMaxTemp)
        Me.tabScreeningSettings.Controls.Add(Me.lblMaxTemp)
        Me.tabScreeningSettings.Controls.Add(Me.lblMinTemp)
        Me.tabScreeningSettings.Controls.Add(Me.chkUseCelsius)
        Me.tabScreeningSettings.Controls.Add(Me.chkHideTemperature)
        Me.tabScreeningSettings.Controls.Add(Me.lblProfile)
        Me.tabScreeningSettings.Controls.Add(Me.cmbScreeningQuestionProfile)
        Me.tabScreeningSettings.Controls.Add(Me.btnSaveScreeningSettingsToProfile)
        Me.tabScreeningSettings.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tabScreeningSettings.Location = New System.Drawing.Point(4, 21)
        Me.tabScreeningSettings.Name = "tabScreeningSettings"
        Me.tabScreeningSettings.Padding = New System.Windows.Forms.Padding(3)
        Me.tabScreeningSettings.Size = New System.Drawing.Size(425, 177)
        Me.tabScreeningSettings.TabIndex = 22
        Me.tabScreeningSettings.Text = "Screening Settings"
        '
        'txtForwardAddress
        '
        Me.txtForwardAddress.BackColor = System.Drawing.SystemColors.Window
        Me.txtForwardAddress.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtForwardAddress.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtForwardAddress.Location = New System.Drawing.Point(297, 129)
        Me.txtForwardAddress.MaxLength = 100
        Me.txtForwardAddress.Name = "txtForwardAddress"
        Me.txtForwardAddress.Size = New System.Drawing.Size(109, 20)
        Me.txtForwardAddress.TabIndex = 32
        '
        'lblForwardAddress
        '
        Me.lblForwardAddress.AutoSize = True
        Me.lblForwardAddress.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblForwardAddress.Location = New System.Drawing.Point(187, 129)
        Me.lblForwardAddress.MaximumSize = New System.Drawing.Size(104, 14)
        Me.lblForwardAddress.MinimumSize = New System.Drawing.Size(104, 14)
        Me.lblForwardAddress.Name = "lblForwardAddress"
        Me.lblForwardAddress.Size = New System.Drawing.Size(104, 14)
        Me.lblForwardAddress.TabIndex = 31
        Me.lblForwardAddress.Text = "Forward Events to"
        Me.lblForwardAddress.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'txtTempServicePort
        '
        Me.txtTempServicePort.BackColor = System.Drawing.SystemColors.Window
        Me.txtTempServicePort.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtTempServicePort.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtTempServicePort.Location = New System.Drawing.Point(89, 97)
        Me.txtTempServicePort.MaxLength = 100
        Me.txtTempServicePort.Name = "txtTempServicePort"
        Me.txtTempServicePort.Size = New System.Drawing.Size(65, 20)
        Me.txtTempServicePort.TabIndex = 30
        '
        'cmbFailStatusSysStaff
        '
        Me.cmbFailStatusSysStaff.BackColor = System.Drawing.SystemColors.Window
        Me.cmbFailStatusSysStaff.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbFailStatusSysStaff.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbFailStatusSysStaff.FormattingEnabled = True
        Me.cmbFailStatusSysStaff.Location = New System.Drawing.Point(297, 113)
        Me.cmbFailStatusSysStaff.Name = "cmbFailStatusSysStaff"
        Me.cmbFailStatusSysStaff.Size = New System.Drawing.Size(110, 21)
        Me.cmbFailStatusSysStaff.TabIndex = 29
        '
        'cmbFailStatusSysGuest
        '
        Me.cmbFailStatusSysGuest.BackColor = System.Drawing.SystemColors.Window
        Me.cmbFailStatusSysGuest.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbFailStatusSysGuest.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbFailStatusSysGuest.FormattingEnabled = True
        Me.cmbFailStatusSysGuest.Location = New System.Drawing.Point(297, 65)
        Me.cmbFailStatusSysGuest.Name = "cmbFailStatusSysGuest"
        Me.cmbFailStatusSysGuest.Size = New System.Drawing.Size(110, 21)
        Me.cmbFailStatusSysGuest.TabIndex = 28
        '
        'cmbPassStatusSysStaff
        '
        Me.cmbPassStatusSysStaff.BackColor = System.Drawing.SystemColors.Window
        Me.cmbPassStatusSysStaff.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbPassStatusSysStaff.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbPassStatusSysStaff.FormattingEnabled = True
        Me.cmbPassStatusSysStaff.Location = New System.Drawing.Point(297, 97)
        Me.cmbPassStatusSysStaff.Name = "cmbPassStatusSysStaff"
        Me.cmbPassStatusSysStaff.Size = New System.Drawing.Size(110, 21)
        Me.cmbPassStatusSysStaff.TabIndex = 27
        '
        'cmbPassStatusSysGuest
        '
        Me.cmbPassStatusSysGuest.BackColor = System.Drawing.SystemColors.Window
        Me.cmbPassStatusSysGuest.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbPassStatusSysGuest.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbPassStatusSysGuest.FormattingEnabled = True
        Me.cmbPassStatusSysGuest.Location = New System.Drawing.Point(297, 49)
        Me.cmbPassStatusSysGuest.Name = "cmbPassStatusSysGuest"
        Me.cmbPassStatusSysGuest.Size = New System.Drawing.Size(110, 21)
        Me.cmbPassStatusSysGuest.TabIndex = 26
        '
        'lblStaffPass
        '
        Me.lblStaffPass.AutoSize = True
        Me.lblStaffPass.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblStaffPass.Location = New System.Drawing.Point(187, 97)
        Me.lblStaffPass.MaximumSize = New System.Drawing.Size(104, 14)
        Me.lblStaffPass.MinimumSize = New System.Drawing.Size(104, 14)
        Me.lblStaffPass.Name = "lblStaffPass"
        Me.lblStaffPass.Size = New System.Drawing.Size(104, 14)
        Me.lblStaffPass.TabIndex = 25
        Me.lblStaffPass.Text = "Staff's Passed Status"
        Me.lblStaffPass.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblGuestPassed
        '
        Me.lblGuestPassed.AutoSize = True
        Me.lblGuestPassed.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblGuestPassed.Location = New System.Drawing.Point(187, 49)
        Me.lblGuestPassed.MaximumSize = New System.Drawing.Size(104, 14)
        Me.lblGuestPassed.MinimumSize = New System.Drawing.Size(104, 14)
        Me.lblGuestPassed.Name = "lblGuestPassed"
        Me.lblGuestPassed.Size = New System.Drawing.Size(104, 14)
        Me.lblGuestPassed.TabIndex = 23
        Me.lblGuestPassed.Text = "Guest's Passed Status"
        Me.lblGuestPassed.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'nudMinTemp
        '
        Me.nudMinTemp.DecimalPlaces = 1
        Me.nudMinTemp.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.nudMinTemp.Increment = New Decimal(New Integer() {1, 0, 0, 65536})
        Me.nudMinTemp.Location = New System.Drawing.Point(90, 113)
        Me.nudMinTemp.Maximum = New Decimal(New Integer() {120, 0, 0, 0})
        Me.nudMinTemp.Name = "nudMinTemp"
        Me.nudMinTemp.Size = New System.Drawing.Size(45, 20)
        Me.nudMinTemp.TabIndex = 2
        '
        'lblStaffFailed
        '
        Me.lblStaffFailed.AutoSize = True
        Me.lblStaffFailed.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblStaffFailed.Location = New System.Drawing.Point(187, 113)
        Me.lblStaffFailed.MaximumSize = New System.Drawing.Size(104, 14)
        Me.lblStaffFailed.MinimumSize = New System.Drawing.Size(104, 14)
        Me.lblStaffFailed.Name = "lblStaffFailed"
        Me.lblStaffFailed.Size = New System.Drawing.Size(104, 14)
        Me.lblStaffFailed.TabIndex = 21
        Me.lblStaffFailed.Text = "Staff's Failed Status"
        Me.lblStaffFailed.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblGuestFailed
        '
        Me.lblGuestFailed.AutoSize = True
        Me.lblGuestFailed.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblGuestFailed.Location = New System.Drawing.Point(187, 65)
        Me.lblGuestFailed.MaximumSize = New System.Drawing.Size(104, 14)
        Me.lblGuestFailed.MinimumSize = New System.Drawing.Size(104, 14)
        Me.lblGuestFailed.Name = "lblGuestFailed"
        Me.lblGuestFailed.Size = New System.Drawing.Size(104, 14)
        Me.lblGuestFailed.TabIndex = 17
        Me.lblGuestFailed.Text = "Guest's Failed Status"
        Me.lblGuestFailed.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'txtScreeningAlertEmail
        '
        Me.txtScreeningAlertEmail.BackColor = System.Drawing.SystemColors.Window
        Me.txtScreeningAlertEmail.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtScreeningAlertEmail.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtScreeningAlertEmail.Location = New System.Drawing.Point(297, 81)
        Me.txtScreeningAlertEmail.MaxLength = 100
        Me.txtScreeningAlertEmail.Name = "txtScreeningAlertEmail"
        Me.txtScreeningAlertEmail.Size = New System.Drawing.Size(108, 20)
        Me.txtScreeningAlertEmail.TabIndex = 11
        '
        'lblScreeningAlertEmail
        '
        Me.lblScreeningAlertEmail.AutoSize = True
        Me.lblScreeningAlertEmail.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblScreeningAlertEmail.Location = New System.Drawing.Point(187, 81)
        Me.lblScreeningAlertEmail.MaximumSize = New System.Drawing.Size(104, 14)
        Me.lblScreeningAlertEmail.MinimumSize = New System.Drawing.Size(104, 14)
        Me.lblScreeningAlertEmail.Name = "lblScreeningAlertEmail"
        Me.lblScreeningAlertEmail.Size = New System.Drawing.Size(104, 14)
        Me.lblScreeningAlertEmail.TabIndex = 10
        Me.lblScreeningAlertEmail.Text = "Screening Alert Email"
        Me.lblScreeningAlertEmail.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblTempServicePort
        '
        Me.lblTempServicePort.AutoSize = True
        Me.lblTempServicePort.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTempServicePort.Location = New System.Drawing.Point(0, 97)
        Me.lblTempServicePort.MaximumSize = New System.Drawing.Size(90, 14)
        Me.lblTempServicePort.MinimumSize = New System.Drawing.Size(90, 14)
        Me.lblTempServicePort.Name = "lblTempServicePort"
        Me.lblTempServicePort.Size = New System.Drawing.Size(90, 14)
        Me.lblTempServicePort.TabIndex = 8
        Me.lblTempServicePort.Text = "Temp Service Port"
        Me.lblTempServicePort.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'chkAllowManualTempEntry
        '
        Me.chkAllowManualTempEntry.AutoSize = True
        Me.chkAllowManualTempEntry.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.chkAllowManualTempEntry.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.chkAllowManualTempEntry.Checked = False
        Me.chkAllowManualTempEntry.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkAllowManualTempEntry.Location = New System.Drawing.Point(17, 65)
        Me.chkAllowManualTempEntry.Margin = New System.Windows.Forms.Padding(0)
        Me.chkAllowManualTempEntry.MaximumSize = New System.Drawing.Size(200, 24)
        Me.chkAllowManualTempEntry.MinimumSize = New System.Drawing.Size(96, 12)
        Me.chkAllowManualTempEntry.Name = "chkAllowManualTempEntry"
        Me.chkAllowManualTempEntry.Size = New System.Drawing.Size(200, 15)
        Me.chkAllowManualTempEntry.TabIndex = 7
        Me.chkAllowManualTempEntry.Text = "Allow manual temperature entry"
        '
        'nudMaxTemp
        '
        Me.nudMaxTemp.DecimalPlaces = 1
        Me.nudMaxTemp.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.nudMaxTemp.Increment = New Decimal(New Integer() {1, 0, 0, 65536})
        Me.nudMaxTemp.Location = New System.Drawing.Point(90, 131)
        Me.nudMaxTemp.Maximum = New Decimal(New Integer() {120, 0, 0, 0})
        Me.nudMaxTemp.Name = "nudMaxTemp"
        Me.nudMaxTemp.Size = New System.Drawing.Size(45, 20)
        Me.nudMaxTemp.TabIndex = 6
        '
        'lblMaxTemp
        '
        Me.lblMaxTemp.AutoSize = True
        Me.lblMaxTemp.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMaxTemp.Location = New System.Drawing.Point(25, 131)
        Me.lblMaxTemp.MaximumSize = New System.Drawing.Size(62, 14)
        Me.lblMaxTemp.MinimumSize = New System.Drawing.Size(62, 14)
        Me.lblMaxTemp.Name = "lblMaxTemp"
        Me.lblMaxTemp.Size = New System.Drawing.Size(62, 14)
        Me.lblMaxTemp.TabIndex = 5
        Me.lblMaxTemp.Text = "Max temp"
        Me.lblMaxTemp.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblMinTemp
        '
        Me.lblMinTemp.AutoSize = True
        Me.lblMinTemp.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMinTemp.Location = New System.Drawing.Point(27, 113)
        Me.lblMinTemp.MaximumSize = New System.Drawing.Size(60, 14)
        Me.lblMinTemp.MinimumSize = New System.Drawing.Size(60, 14)
        Me.lblMinTemp.Name = "lblMinTemp"
        Me.lblMinTemp.Size = New System.Drawing.Size(60, 14)
        Me.lblMinTemp.TabIndex = 4
        Me.lblMinTemp.Text = "Min temp"
        Me.lblMinTemp.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'chkUseCelsius
        '
        Me.chkUseCelsius.AutoSize = True
        Me.chkUseCelsius.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.chkUseCelsius.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.chkUseCelsius.Checked = False
        Me.chkUseCelsius.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkUseCelsius.Location = New System.Drawing.Point(17, 49)
        Me.chkUseCelsius.Margin = New System.Windows.Forms.Padding(0)
        Me.chkUseCelsius.MaximumSize = New System.Drawing.Size(200, 24)
        Me.chkUseCelsius.MinimumSize = New System.Drawing.Size(96, 12)
        Me.chkUseCelsius.Name = "chkUseCelsius"
        Me.chkUseCelsius.Size = New System.Drawing.Size(113, 15)
        Me.chkUseCelsius.TabIndex = 3
        Me.chkUseCelsius.Text = "Use Celsius"
        '
        'chkHideTemperature
        '
        Me.chkHideTemperature.AutoSize = True
        Me.chkHideTemperature.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.chkHideTemperature.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.chkHideTemperature.Checked = False
        Me.chkHideTemperature.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkHideTemperature.Location = New System.Drawing.Point(17, 81)
        Me.chkHideTemperature.Margin = New System.Windows.Forms.Padding(0)
        Me.chkHideTemperature.MaximumSize = New System.Drawing.Size(200, 24)
        Me.chkHideTemperature.MinimumSize = New System.Drawing.Size(96, 12)
        Me.chkHideTemperature.Name = "chkHideTemperature"
        Me.chkHideTemperature.Size = New System.Drawing.Size(200, 15)
        Me.chkHideTemperature.TabIndex = 33
        Me.chkHideTemperature.Text = "Save only pass/fail not actual temp"
        '
        'lblProfile
        '
        Me.lblProfile.AutoSize = True
        Me.lblProfile.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblProfile.Location = New System.Drawing.Point(66, 19)
        Me.lblProfile.Name = "lblProfile"
        Me.lblProfile.Size = New System.Drawing.Size(43, 13)
        Me.lblProfile.TabIndex = 1
        Me.lblProfile.Text = "Profile"
        Me.lblProfile.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'cmbScreeningQuestionProfile
        '
        Me.cmbScreeningQuestionProfile.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbScreeningQuestionProfile.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbScreeningQuestionProfile.FormattingEnabled = True
        Me.cmbScreeningQuestionProfile.Location = New System.Drawing.Point(108, 18)
        Me.cmbScreeningQuestionProfile.Name = "cmbScreeningQuestionProfile"
        Me.cmbScreeningQuestionProfile.Size = New System.Drawing.Size(131, 21)
        Me.cmbScreeningQuestionProfile.TabIndex = 0
        '
        'btnSaveScreeningSettingsToProfile
        '
        Me.btnSaveScreeningSettingsToProfile.BackColor = System.Drawing.Color.FromArgb(CType(CType(119, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(35, Byte), Integer))
        Me.btnSaveScreeningSettingsToProfile.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.btnSaveScreeningSettingsToProfile.FlatAppearance.BorderSize = 0
        Me.btnSaveScreeningSettingsToProfile.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnSaveScreeningSettingsToProfile.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnSaveScreeningSettingsToProfile.ForeColor = System.Drawing.Color.White
        Me.btnSaveScreeningSettingsToProfile.Location = New System.Drawing.Point(244, 17)
        Me.btnSaveScreeningSettingsToProfile.MaximumSize = New System.Drawing.Size(75, 14)
        Me.btnSaveScreeningSettingsToProfile.MinimumSize = New System.Drawing.Size(75, 14)
        Me.btnSaveScreeningSettingsToProfile.Name = "btnSaveScreeningSettingsToProfile"
        Me.btnSaveScreeningSettingsToProfile.Size = New System.Drawing.Size(75, 14)
        Me.btnSaveScreeningSettingsToProfile.TabIndex = 12
        Me.btnSaveScreeningSettingsToProfile.Text = "Save to Selected Profile"
        Me.btnSaveScreeningSettingsToProfile.UseVisualStyleBackColor = False
        '
        'tabScreeningAdvanced
        '
        Me.tabScreeningAdvanced.BackColor = System.Drawing.Color.White
        Me.tabScreeningAdvanced.Controls.Add(Me.chkDeactivateOnSignOut)
        Me.tabScreeningAdvanced.Controls.Add(Me.chkEnableThirdPartyWatchlistCheck)
        Me.tabScreeningAdvanced.Controls.Add(Me.imgValidTempHelp)
        Me.tabScreeningAdvanced.Controls.Add(Me.nudMinValidTemp)
        Me.tabScreeningAdvanced.Controls.Add(Me.nudMaxValidTemp)
        Me.tabScreeningAdvanced.Controls.Add(Me.lblMaxValidTemp)
        Me.tabScreeningAdvanced.Controls.Add(Me.lblMinValidTemp)
        Me.tabScreeningAdvanced.Controls.Add(Me.chkAutoCredentialManagementStaff)
        Me.tabScreeningAdvanced.Controls.Add(Me.lblAutoCredSettings)
        Me.tabScreeningAdvanced.Controls.Add(Me.chkTempScannerDebug)
        Me.tabScreeningAdvanced.Controls.Add(Me.txtCustomSoundPath)
        Me.tabScreeningAdvanced.Controls.Add(Me.chkPlaySoundOnFailedSignIn)
        Me.tabScreeningAdvanced.Controls.Add(Me.chkAutoCredentialManagement)
        Me.tabScreeningAdvanced.Controls.Add(Me.lblCustomSoundPath)
        Me.tabScreeningAdvanced.Controls.Add(Me.btnSetSound)
        Me.tabScreeningAdvanced.Controls.Add(Me.btnDefaultSound)
        Me.tabScreeningAdvanced.Location = New System.Drawing.Point(4, 21)
        Me.tabScreeningAdvanced.Name = "tabScreeningAdvanced"
        Me.tabScreeningAdvanced.Padding = New System.Windows.Forms.Padding(3)
        Me.tabScreeningAdvanced.Size = New System.Drawing.Size(425, 177)
        Me.tabScreeningAdvanced.TabIndex = 24
        Me.tabScreeningAdvanced.Text = "Screening Advanced"
        '
        'chkDeactivateOnSignOut
        '
        Me.chkDeactivateOnSignOut.AutoSize = True
        Me.chkDeactivateOnSignOut.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.chkDeactivateOnSignOut.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.chkDeactivateOnSignOut.Checked = False
        Me.chkDeactivateOnSignOut.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkDeactivateOnSignOut.Location = New System.Drawing.Point(39, 36)
        Me.chkDeactivateOnSignOut.Margin = New System.Windows.Forms.Padding(0)
        Me.chkDeactivateOnSignOut.MaximumSize = New System.Drawing.Size(225, 24)
        Me.chkDeactivateOnSignOut.MinimumSize = New System.Drawing.Size(96, 12)
        Me.chkDeactivateOnSignOut.Name = "chkDeactivateOnSignOut"
        Me.chkDeactivateOnSignOut.Size = New System.Drawing.Size(225, 15)
        Me.chkDeactivateOnSignOut.TabIndex = 50
        Me.chkDeactivateOnSignOut.Text = "Deactivate Credential on Sign Out"
        '
        'chkEnableThirdPartyWatchlistCheck
        '
        Me.chkEnableThirdPartyWatchlistCheck.AutoSize = True
        Me.chkEnableThirdPartyWatchlistCheck.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.chkEnableThirdPartyWatchlistCheck.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.chkEnableThirdPartyWatchlistCheck.Checked = False
        Me.chkEnableThirdPartyWatchlistCheck.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkEnableThirdPartyWatchlistCheck.Location = New System.Drawing.Point(17, 150)
        Me.chkEnableThirdPartyWatchlistCheck.Margin = New System.Windows.Forms.Padding(0)
        Me.chkEnableThirdPartyWatchlistCheck.MaximumSize = New System.Drawing.Size(260, 24)
        Me.chkEnableThirdPartyWatchlistCheck.MinimumSize = New System.Drawing.Size(96, 12)
        Me.chkEnableThirdPartyWatchlistCheck.Name = "chkEnableThirdPartyWatchlistCheck"
        Me.chkEnableThirdPartyWatchlistCheck.Size = New System.Drawing.Size(255, 15)
        Me.chkEnableThirdPartyWatchlistCheck.TabIndex = 49
        Me.chkEnableThirdPartyWatchlistCheck.Text = "Enable Government Watchlist Check"
        '
        'imgValidTempHelp
        '
        Me.imgValidTempHelp.Image = CType(resources.GetObject("imgValidTempHelp.Image"), System.Drawing.Image)
        Me.imgValidTempHelp.Location = New System.Drawing.Point(292, 129)
        Me.imgValidTempHelp.Name = "imgValidTempHelp"
        Me.imgValidTempHelp.Size = New System.Drawing.Size(20, 13)
        Me.imgValidTempHelp.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.imgValidTempHelp.TabIndex = 48
        Me.imgValidTempHelp.TabStop = False
        '
        'nudMinValidTemp
        '
        Me.nudMinValidTemp.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.nudMinValidTemp.DecimalPlaces = 1
        Me.nudMinValidTemp.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.nudMinValidTemp.Increment = New Decimal(New Integer() {1, 0, 0, 65536})
        Me.nudMinValidTemp.Location = New System.Drawing.Point(94, 127)
        Me.nudMinValidTemp.Maximum = New Decimal(New Integer() {120, 0, 0, 0})
        Me.nudMinValidTemp.Name = "nudMinValidTemp"
        Me.nudMinValidTemp.Size = New System.Drawing.Size(45, 20)
        Me.nudMinValidTemp.TabIndex = 44
        '
        'nudMaxValidTemp
        '
        Me.nudMaxValidTemp.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.nudMaxValidTemp.DecimalPlaces = 1
        Me.nudMaxValidTemp.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.nudMaxValidTemp.Increment = New Decimal(New Integer() {1, 0, 0, 65536})
        Me.nudMaxValidTemp.Location = New System.Drawing.Point(242, 129)
        Me.nudMaxValidTemp.Maximum = New Decimal(New Integer() {120, 0, 0, 0})
        Me.nudMaxValidTemp.MaximumSize = New System.Drawing.Size(45, 0)
        Me.nudMaxValidTemp.MinimumSize = New System.Drawing.Size(45, 0)
        Me.nudMaxValidTemp.Name = "nudMaxValidTemp"
        Me.nudMaxValidTemp.Size = New System.Drawing.Size(45, 20)
        Me.nudMaxValidTemp.TabIndex = 47
        '
        'lblMaxValidTemp
        '
        Me.lblMaxValidTemp.AutoSize = True
        Me.lblMaxValidTemp.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMaxValidTemp.Location = New System.Drawing.Point(146, 129)
        Me.lblMaxValidTemp.MaximumSize = New System.Drawing.Size(95, 15)
        Me.lblMaxValidTemp.MinimumSize = New System.Drawing.Size(95, 15)
        Me.lblMaxValidTemp.Name = "lblMaxValidTemp"
        Me.lblMaxValidTemp.Size = New System.Drawing.Size(95, 15)
        Me.lblMaxValidTemp.TabIndex = 46
        Me.lblMaxValidTemp.Text = "Max valid temp"
        Me.lblMaxValidTemp.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblMinValidTemp
        '
        Me.lblMinValidTemp.AutoSize = True
        Me.lblMinValidTemp.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMinValidTemp.Location = New System.Drawing.Point(0, 127)
        Me.lblMinValidTemp.MaximumSize = New System.Drawing.Size(95, 15)
        Me.lblMinValidTemp.MinimumSize = New System.Drawing.Size(95, 15)
        Me.lblMinValidTemp.Name = "lblMinValidTemp"
        Me.lblMinValidTemp.Size = New System.Drawing.Size(95, 15)
        Me.lblMinValidTemp.TabIndex = 45
        Me.lblMinValidTemp.Text = "Min valid temp"
        Me.lblMinValidTemp.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'chkAutoCredentialManagementStaff
        '
        Me.chkAutoCredentialManagementStaff.AutoSize = True
        Me.chkAutoCredentialManagementStaff.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.chkAutoCredentialManagementStaff.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.chkAutoCredentialManagementStaff.Checked = False
        Me.chkAutoCredentialManagementStaff.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkAutoCredentialManagementStaff.Location = New System.Drawing.Point(150, 21)
        Me.chkAutoCredentialManagementStaff.Margin = New System.Windows.Forms.Padding(0)
        Me.chkAutoCredentialManagementStaff.MaximumSize = New System.Drawing.Size(200, 24)
        Me.chkAutoCredentialManagementStaff.MinimumSize = New System.Drawing.Size(96, 12)
        Me.chkAutoCredentialManagementStaff.Name = "chkAutoCredentialManagementStaff"
        Me.chkAutoCredentialManagementStaff.Size = New System.Drawing.Size(96, 15)
        Me.chkAutoCredentialManagementStaff.TabIndex = 43
        Me.chkAutoCredentialManagementStaff.Text = "For Staff"
        '
        'lblAutoCredSettings
        '
        Me.lblAutoCredSettings.AutoSize = True
    End Sub
End Class
