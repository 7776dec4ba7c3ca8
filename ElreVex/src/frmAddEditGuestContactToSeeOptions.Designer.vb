<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAddEditGuestContactToSeeOptions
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
        Me.lblError = New System.Windows.Forms.Label()
        Me.lblProfileName = New System.Windows.Forms.Label()
        Me.txtProfileName = New System.Windows.Forms.TextBox()
        Me.lblFilterType = New System.Windows.Forms.Label()
        Me.cobFilterType = New System.Windows.Forms.ComboBox()
        Me.lblDisplayType = New System.Windows.Forms.Label()
        Me.cobDisplayType = New System.Windows.Forms.ComboBox()
        Me.chkShowAll = New System.Windows.Forms.CheckBox()
        Me.chkDefaultProfile = New System.Windows.Forms.CheckBox()
        Me.cmdSave = New System.Windows.Forms.Button()
        Me.cmdCancel = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'lblError
        '
        Me.lblError.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.lblError.ForeColor = System.Drawing.Color.Red
        Me.lblError.Location = New System.Drawing.Point(9, 6)
        Me.lblError.Name = "lblError"
        Me.lblError.Size = New System.Drawing.Size(300, 28)
        Me.lblError.TabIndex = 0
        Me.lblError.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'lblProfileName
        '
        Me.lblProfileName.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.lblProfileName.Location = New System.Drawing.Point(15, 45)
        Me.lblProfileName.Name = "lblProfileName"
        Me.lblProfileName.Size = New System.Drawing.Size(110, 15)
        Me.lblProfileName.TabIndex = 1
        Me.lblProfileName.Text = "Profile Name:"
        '
        'txtProfileName
        '
        Me.txtProfileName.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.txtProfileName.Location = New System.Drawing.Point(132, 42)
        Me.txtProfileName.MaxLength = 100
        Me.txtProfileName.Name = "txtProfileName"
        Me.txtProfileName.Size = New System.Drawing.Size(171, 20)
        Me.txtProfileName.TabIndex = 2
        '
        'lblFilterType
        '
        Me.lblFilterType.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.lblFilterType.Location = New System.Drawing.Point(15, 73)
        Me.lblFilterType.Name = "lblFilterType"
        Me.lblFilterType.Size = New System.Drawing.Size(110, 15)
        Me.lblFilterType.TabIndex = 3
        Me.lblFilterType.Text = "Filter:"
        '
        'cobFilterType
        '
        Me.cobFilterType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cobFilterType.Location = New System.Drawing.Point(132, 70)
        Me.cobFilterType.Name = "cobFilterType"
        Me.cobFilterType.Size = New System.Drawing.Size(171, 21)
        Me.cobFilterType.TabIndex = 4
        '
        'lblDisplayType
        '
        Me.lblDisplayType.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.lblDisplayType.Location = New System.Drawing.Point(15, 101)
        Me.lblDisplayType.Name = "lblDisplayType"
        Me.lblDisplayType.Size = New System.Drawing.Size(110, 15)
        Me.lblDisplayType.TabIndex = 5
        Me.lblDisplayType.Text = "Display As:"
        '
        'cobDisplayType
        '
        Me.cobDisplayType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cobDisplayType.Location = New System.Drawing.Point(132, 98)
        Me.cobDisplayType.Name = "cobDisplayType"
        Me.cobDisplayType.Size = New System.Drawing.Size(171, 21)
        Me.cobDisplayType.TabIndex = 6
        '
        'chkShowAll
        '
        Me.chkShowAll.AutoSize = True
        Me.chkShowAll.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.chkShowAll.Location = New System.Drawing.Point(15, 128)
        Me.chkShowAll.Name = "chkShowAll"
        Me.chkShowAll.Size = New System.Drawing.Size(150, 17)
        Me.chkShowAll.TabIndex = 7
        Me.chkShowAll.Text = "Show all people to see"
        '
        'chkDefaultProfile
        '
        Me.chkDefaultProfile.AutoSize = True
        Me.chkDefaultProfile.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.chkDefaultProfile.Location = New System.Drawing.Point(15, 150)
        Me.chkDefaultProfile.Name = "chkDefaultProfile"
        Me.chkDefaultProfile.Size = New System.Drawing.Size(150, 17)
        Me.chkDefaultProfile.TabIndex = 8
        Me.chkDefaultProfile.Text = "Default profile"
        '
        'cmdSave
        '
        Me.cmdSave.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.cmdSave.Location = New System.Drawing.Point(61, 196)
        Me.cmdSave.Name = "cmdSave"
        Me.cmdSave.Size = New System.Drawing.Size(70, 25)
        Me.cmdSave.TabIndex = 9
        Me.cmdSave.Text = "&Save"
        '
        'cmdCancel
        '
        Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdCancel.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.cmdCancel.Location = New System.Drawing.Point(189, 196)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(70, 25)
        Me.cmdCancel.TabIndex = 10
        Me.cmdCancel.Text = "&Cancel"
        '
        'frmAddEditGuestContactToSeeOptions
        '
        Me.AcceptButton = Me.cmdSave
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.Color.White
        Me.CancelButton = Me.cmdCancel
        Me.ClientSize = New System.Drawing.Size(320, 240)
        Me.ControlBox = False
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.cmdSave)
        Me.Controls.Add(Me.chkDefaultProfile)
        Me.Controls.Add(Me.chkShowAll)
        Me.Controls.Add(Me.cobDisplayType)
        Me.Controls.Add(Me.lblDisplayType)
        Me.Controls.Add(Me.cobFilterType)
        Me.Controls.Add(Me.lblFilterType)
        Me.Controls.Add(Me.txtProfileName)
        Me.Controls.Add(Me.lblProfileName)
        Me.Controls.Add(Me.lblError)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "frmAddEditGuestContactToSeeOptions"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Who to See Options"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblError As System.Windows.Forms.Label
    Friend WithEvents lblProfileName As System.Windows.Forms.Label
    Friend WithEvents txtProfileName As System.Windows.Forms.TextBox
    Friend WithEvents lblFilterType As System.Windows.Forms.Label
    Friend WithEvents cobFilterType As System.Windows.Forms.ComboBox
    Friend WithEvents lblDisplayType As System.Windows.Forms.Label
    Friend WithEvents cobDisplayType As System.Windows.Forms.ComboBox
    Friend WithEvents chkShowAll As System.Windows.Forms.CheckBox
    Friend WithEvents chkDefaultProfile As System.Windows.Forms.CheckBox
    Friend WithEvents cmdSave As System.Windows.Forms.Button
    Friend WithEvents cmdCancel As System.Windows.Forms.Button
End Class
