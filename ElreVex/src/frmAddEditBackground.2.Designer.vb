<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAddEditBackground
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer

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
        Me.btnBrowse = New System.Windows.Forms.Button()
        Me.lblNotAvailable = New System.Windows.Forms.Label()
        Me.cmdNoImage = New System.Windows.Forms.Button()
        Me.chkUseDefaultLogo = New System.Windows.Forms.CheckBox()
        CType(Me.PictureBoxBackground, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'cmdCancel
        '
        Me.cmdCancel.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdCancel.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.cmdCancel.Location = New System.Drawing.Point(204, 204)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(70, 25)
        Me.cmdCancel.TabIndex = 9
        Me.cmdCancel.Text = "&Cancel"
        '
        'cmdOK
        '
        Me.cmdOK.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.cmdOK.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.cmdOK.Location = New System.Drawing.Point(56, 204)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.Size = New System.Drawing.Size(70, 25)
        Me.cmdOK.TabIndex = 8
        Me.cmdOK.Text = "&OK"
        '
        'lblImageName
        '
        Me.lblImageName.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.lblImageName.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.lblImageName.Location = New System.Drawing.Point(15, 64)
        Me.lblImageName.Name = "lblImageName"
        Me.lblImageName.Size = New System.Drawing.Size(82, 20)
        Me.lblImageName.TabIndex = 1
        Me.lblImageName.Text = "Image:"
        '
        'lblCustomColumnOption
        '
        Me.lblCustomColumnOption.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.lblCustomColumnOption.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.lblCustomColumnOption.Location = New System.Drawing.Point(15, 160)
        Me.lblCustomColumnOption.Name = "lblCustomColumnOption"
        Me.lblCustomColumnOption.Size = New System.Drawing.Size(80, 20)
        Me.lblCustomColumnOption.TabIndex = 5
        Me.lblCustomColumnOption.Text = "Opacity:"
        '
        'txtOpacity
        '
        Me.txtOpacity.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.txtOpacity.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.txtOpacity.Location = New System.Drawing.Point(103, 157)
        Me.txtOpacity.MaxLength = 3
        Me.txtOpacity.Name = "txtOpacity"
        Me.txtOpacity.Size = New System.Drawing.Size(170, 20)
        Me.txtOpacity.TabIndex = 6
        '
        'PictureBoxBackground
        '
        Me.PictureBoxBackground.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.PictureBoxBackground.Location = New System.Drawing.Point(103, 64)
        Me.PictureBoxBackground.Name = "PictureBoxBackground"
        Me.PictureBoxBackground.Size = New System.Drawing.Size(100, 87)
        Me.PictureBoxBackground.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.PictureBoxBackground.TabIndex = 9
        Me.PictureBoxBackground.TabStop = False
        '
        'lblBackground
        '
        Me.lblBackground.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.lblBackground.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblBackground.Location = New System.Drawing.Point(8, 32)
        Me.lblBackground.Name = "lblBackground"
        Me.lblBackground.Size = New System.Drawing.Size(300, 15)
        Me.lblBackground.TabIndex = 0
        Me.lblBackground.Text = "Default Backgroud"
        Me.lblBackground.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'btnBrowse
        '
        Me.btnBrowse.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.btnBrowse.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.btnBrowse.Location = New System.Drawing.Point(209, 64)
        Me.btnBrowse.Name = "btnBrowse"
        Me.btnBrowse.Size = New System.Drawing.Size(70, 25)
        Me.btnBrowse.TabIndex = 3
        Me.btnBrowse.Text = "&Browse"
        '
        'lblNotAvailable
        '
        Me.lblNotAvailable.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.lblNotAvailable.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.lblNotAvailable.Location = New System.Drawing.Point(103, 64)
        Me.lblNotAvailable.Name = "lblNotAvailable"
        Me.lblNotAvailable.Size = New System.Drawing.Size(82, 20)
        Me.lblNotAvailable.TabIndex = 2
        Me.lblNotAvailable.Text = "Not Available"
        '
        'cmdNoImage
        '
        Me.cmdNoImage.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.cmdNoImage.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.cmdNoImage.Location = New System.Drawing.Point(209, 95)
        Me.cmdNoImage.Name = "cmdNoImage"
        Me.cmdNoImage.Size = New System.Drawing.Size(70, 25)
        Me.cmdNoImage.TabIndex = 4
        Me.cmdNoImage.Text = "&No Image"
        '
        'chkUseDefaultLogo
        '
        Me.chkUseDefaultLogo.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.chkUseDefaultLogo.AutoSize = True
        Me.chkUseDefaultLogo.Location = New System.Drawing.Point(103, 183)
        Me.chkUseDefaultLogo.Name = "chkUseDefaultLogo"
        Me.chkUseDefaultLogo.Size = New System.Drawing.Size(108, 17)
        Me.chkUseDefaultLogo.TabIndex = 7
        Me.chkUseDefaultLogo.Text = "Use Default Logo"
        Me.chkUseDefaultLogo.UseVisualStyleBackColor = True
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
        Me.Controls.Add(Me.chkUseDefaultLogo)
        Me.Controls.Add(Me.cmdNoImage)
        Me.Controls.Add(Me.lblNotAvailable)
        Me.Controls.Add(Me.btnBrowse)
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
End Class
