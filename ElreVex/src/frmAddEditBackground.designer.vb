<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAddEditBackground
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.cmdCancel = New System.Windows.Forms.Button()
        Me.cmdOK = New System.Windows.Forms.Button()
        Me.lblImageName = New System.Windows.Forms.Label()
        Me.lblCustomColumnOption = New System.Windows.Forms.Label()
        Me.txtOpacity = New System.Windows.Forms.TextBox()
        Me.PictureBoxBackground = New System.Windows.Forms.PictureBox()
        Me.lblBackground = New System.Windows.Forms.Label()
        Me.lblNotAvailable = New System.Windows.Forms.Label()
        Me.btnBrowse = New HelperLibrary.AdvButton()
        Me.cmdNoImage = New HelperLibrary.AdvButton()
        Me.chkUseDefaultLogo = New ElreVex.YesNoToggle()
        CType(Me.PictureBoxBackground, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'cmdCancel
        '
        Me.cmdCancel.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(28, Byte), Integer), CType(CType(23, Byte), Integer))
        Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdCancel.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdCancel.Font = New System.Drawing.Font("Muli", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdCancel.ForeColor = System.Drawing.Color.White
        Me.cmdCancel.Location = New System.Drawing.Point(170, 180)
        Me.cmdCancel.MaximumSize = New System.Drawing.Size(70, 15)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(45, 15)
        Me.cmdCancel.TabIndex = 9
        Me.cmdCancel.Text = "Cancel"
        Me.cmdCancel.UseVisualStyleBackColor = False
        '
        'cmdOK
        '
        Me.cmdOK.BackColor = System.Drawing.Color.FromArgb(CType(CType(119, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(35, Byte), Integer))
        Me.cmdOK.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdOK.Font = New System.Drawing.Font("Muli", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdOK.ForeColor = System.Drawing.Color.White
        Me.cmdOK.Location = New System.Drawing.Point(116, 180)
        Me.cmdOK.MaximumSize = New System.Drawing.Size(70, 15)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.Size = New System.Drawing.Size(45, 15)
        Me.cmdOK.TabIndex = 8
        Me.cmdOK.Text = "Save"
        Me.cmdOK.UseVisualStyleBackColor = False
        '
        'lblImageName
        '
        Me.lblImageName.Font = New System.Drawing.Font("Muli", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblImageName.Location = New System.Drawing.Point(61, 51)
        Me.lblImageName.Name = "lblImageName"
        Me.lblImageName.Size = New System.Drawing.Size(52, 20)
        Me.lblImageName.TabIndex = 1
        Me.lblImageName.Text = "Image"
        Me.lblImageName.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblCustomColumnOption
        '
        Me.lblCustomColumnOption.Font = New System.Drawing.Font("Muli", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCustomColumnOption.Location = New System.Drawing.Point(61, 145)
        Me.lblCustomColumnOption.Name = "lblCustomColumnOption"
        Me.lblCustomColumnOption.Size = New System.Drawing.Size(49, 20)
        Me.lblCustomColumnOption.TabIndex = 5
        Me.lblCustomColumnOption.Text = "Opacity"
        Me.lblCustomColumnOption.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'txtOpacity
        '
        Me.txtOpacity.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtOpacity.Font = New System.Drawing.Font("Muli", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtOpacity.Location = New System.Drawing.Point(116, 145)
        Me.txtOpacity.MaxLength = 3
        Me.txtOpacity.Name = "txtOpacity"
        Me.txtOpacity.Size = New System.Drawing.Size(99, 24)
        Me.txtOpacity.TabIndex = 6
        '
        'PictureBoxBackground
        '
        Me.PictureBoxBackground.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PictureBoxBackground.Location = New System.Drawing.Point(116, 51)
        Me.PictureBoxBackground.Name = "PictureBoxBackground"
        Me.PictureBoxBackground.Size = New System.Drawing.Size(99, 80)
        Me.PictureBoxBackground.TabIndex = 9
        Me.PictureBoxBackground.TabStop = False
        '
        'lblBackground
        '
        Me.lblBackground.Font = New System.Drawing.Font("Muli", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblBackground.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblBackground.Location = New System.Drawing.Point(25, 33)
        Me.lblBackground.Name = "lblBackground"
        Me.lblBackground.Size = New System.Drawing.Size(283, 15)
        Me.lblBackground.TabIndex = 0
        Me.lblBackground.Text = "Default Backgroud"
        Me.lblBackground.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'lblNotAvailable
        '
        Me.lblNotAvailable.BackColor = System.Drawing.Color.Transparent
        Me.lblNotAvailable.Font = New System.Drawing.Font("Muli", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNotAvailable.Location = New System.Drawing.Point(119, 55)
        Me.lblNotAvailable.Name = "lblNotAvailable"
        Me.lblNotAvailable.Size = New System.Drawing.Size(82, 20)
        Me.lblNotAvailable.TabIndex = 2
        Me.lblNotAvailable.Text = "Not Available"
        '
        'btnBrowse
        '
        Me.btnBrowse.BackColor = System.Drawing.Color.FromArgb(CType(CType(8, Byte), Integer), CType(CType(65, Byte), Integer), CType(CType(120, Byte), Integer))
        Me.btnBrowse.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnBrowse.Font = New System.Drawing.Font("Muli", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnBrowse.ForeColor = System.Drawing.Color.White
        Me.btnBrowse.Location = New System.Drawing.Point(222, 51)
        Me.btnBrowse.Name = "btnBrowse"
        Me.btnBrowse.Size = New System.Drawing.Size(70, 23)
        Me.btnBrowse.TabIndex = 11
        Me.btnBrowse.Text = "Browse"
        Me.btnBrowse.UseVisualStyleBackColor = False
        '
        'cmdNoImage
        '
        Me.cmdNoImage.BackColor = System.Drawing.Color.FromArgb(CType(CType(8, Byte), Integer), CType(CType(65, Byte), Integer), CType(CType(120, Byte), Integer))
        Me.cmdNoImage.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdNoImage.Font = New System.Drawing.Font("Muli", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdNoImage.ForeColor = System.Drawing.Color.White
        Me.cmdNoImage.Location = New System.Drawing.Point(222, 80)
        Me.cmdNoImage.Name = "cmdNoImage"
        Me.cmdNoImage.Size = New System.Drawing.Size(70, 23)
        Me.cmdNoImage.TabIndex = 12
        Me.cmdNoImage.Text = "No Image"
        Me.cmdNoImage.UseVisualStyleBackColor = False
        '
        'chkUseDefaultLogo
        '
        Me.chkUseDefaultLogo.AutoSize = True
        Me.chkUseDefaultLogo.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.chkUseDefaultLogo.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.chkUseDefaultLogo.Checked = False
        Me.chkUseDefaultLogo.Font = New System.Drawing.Font("Muli", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkUseDefaultLogo.Location = New System.Drawing.Point(116, 166)
        Me.chkUseDefaultLogo.Margin = New System.Windows.Forms.Padding(0)
        Me.chkUseDefaultLogo.MaximumSize = New System.Drawing.Size(225, 24)
        Me.chkUseDefaultLogo.MinimumSize = New System.Drawing.Size(96, 12)
        Me.chkUseDefaultLogo.Name = "chkUseDefaultLogo"
        Me.chkUseDefaultLogo.Size = New System.Drawing.Size(142, 17)
        Me.chkUseDefaultLogo.TabIndex = 10
        Me.chkUseDefaultLogo.Text = "Use Default Logo"
        '
        'frmAddEditBackground
        '
        Me.AcceptButton = Me.cmdOK
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.AutoScroll = True
        Me.BackColor = System.Drawing.Color.White
        Me.CancelButton = Me.cmdCancel
        Me.ClientSize = New System.Drawing.Size(320, 240)
        Me.ControlBox = False
        Me.Controls.Add(Me.lblNotAvailable)
        Me.Controls.Add(Me.cmdNoImage)
        Me.Controls.Add(Me.btnBrowse)
        Me.Controls.Add(Me.chkUseDefaultLogo)
        Me.Controls.Add(Me.lblBackground)
        Me.Controls.Add(Me.PictureBoxBackground)
        Me.Controls.Add(Me.txtOpacity)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.cmdOK)
        Me.Controls.Add(Me.lblCustomColumnOption)
        Me.Controls.Add(Me.lblImageName)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.KeyPreview = True
        Me.Name = "frmAddEditBackground"
        Me.Text = "Default Background"
        CType(Me.PictureBoxBackground, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents cmdCancel As System.Windows.Forms.Button
    Friend WithEvents cmdOK As System.Windows.Forms.Button
    Friend WithEvents lblImageName As System.Windows.Forms.Label
    Friend WithEvents lblCustomColumnOption As System.Windows.Forms.Label
    Friend WithEvents txtOpacity As System.Windows.Forms.TextBox
    Friend WithEvents PictureBoxBackground As System.Windows.Forms.PictureBox
    Friend WithEvents lblBackground As System.Windows.Forms.Label
    Friend WithEvents lblNotAvailable As System.Windows.Forms.Label
    Friend WithEvents chkUseDefaultLogo As ElreVex.YesNoToggle
    Friend WithEvents AdvButton1 As HelperLibrary.AdvButton
    Friend WithEvents btnBrowse As HelperLibrary.AdvButton
    Friend WithEvents cmdNoImage As HelperLibrary.AdvButton
End Class
