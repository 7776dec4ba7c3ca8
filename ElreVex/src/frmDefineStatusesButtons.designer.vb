<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmDefineStatusesButtons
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
        Me.cmdSave = New System.Windows.Forms.Button()
        Me.txtCaption = New System.Windows.Forms.TextBox()
        Me.lblCaption = New System.Windows.Forms.Label()
        Me.ChkStatusColor = New System.Windows.Forms.CheckBox()
        Me.ChkUnkonwnReturning = New System.Windows.Forms.CheckBox()
        Me.lblError = New System.Windows.Forms.Label()
        Me.cobMappingStatus = New System.Windows.Forms.ComboBox()
        Me.rbtnOther = New System.Windows.Forms.RadioButton()
        Me.rbtnMappingStatus = New System.Windows.Forms.RadioButton()
        Me.SuspendLayout()
        '
        'cmdCancel
        '
        Me.cmdCancel.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.cmdCancel.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.cmdCancel.Location = New System.Drawing.Point(189, 176)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(70, 25)
        Me.cmdCancel.TabIndex = 9
        Me.cmdCancel.Text = "&Cancel"
        '
        'cmdSave
        '
        Me.cmdSave.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.cmdSave.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.cmdSave.Location = New System.Drawing.Point(61, 176)
        Me.cmdSave.Name = "cmdSave"
        Me.cmdSave.Size = New System.Drawing.Size(70, 25)
        Me.cmdSave.TabIndex = 8
        Me.cmdSave.Text = "&Save"
        '
        'txtCaption
        '
        Me.txtCaption.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.txtCaption.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.txtCaption.Location = New System.Drawing.Point(132, 92)
        Me.txtCaption.MaxLength = 100
        Me.txtCaption.Name = "txtCaption"
        Me.txtCaption.Size = New System.Drawing.Size(170, 20)
        Me.txtCaption.TabIndex = 5
        '
        'lblCaption
        '
        Me.lblCaption.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.lblCaption.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.lblCaption.Location = New System.Drawing.Point(15, 93)
        Me.lblCaption.Name = "lblCaption"
        Me.lblCaption.Size = New System.Drawing.Size(110, 20)
        Me.lblCaption.TabIndex = 4
        Me.lblCaption.Text = "Caption:"
        '
        'ChkStatusColor
        '
        Me.ChkStatusColor.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.ChkStatusColor.Checked = True
        Me.ChkStatusColor.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ChkStatusColor.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.ChkStatusColor.Location = New System.Drawing.Point(16, 118)
        Me.ChkStatusColor.Name = "ChkStatusColor"
        Me.ChkStatusColor.Size = New System.Drawing.Size(290, 20)
        Me.ChkStatusColor.TabIndex = 6
        Me.ChkStatusColor.Text = "Use status color as the button back color"
        '
        'ChkUnkonwnReturning
        '
        Me.ChkUnkonwnReturning.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.ChkUnkonwnReturning.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.ChkUnkonwnReturning.Location = New System.Drawing.Point(16, 144)
        Me.ChkUnkonwnReturning.Name = "ChkUnkonwnReturning"
        Me.ChkUnkonwnReturning.Size = New System.Drawing.Size(178, 20)
        Me.ChkUnkonwnReturning.TabIndex = 7
        Me.ChkUnkonwnReturning.Text = "Use unknown as returning time"
        '
        'lblError
        '
        Me.lblError.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.lblError.ForeColor = System.Drawing.Color.Red
        Me.lblError.Location = New System.Drawing.Point(9, 6)
        Me.lblError.Name = "lblError"
        Me.lblError.Size = New System.Drawing.Size(300, 35)
        Me.lblError.TabIndex = 0
        Me.lblError.Text = "Error message"
        Me.lblError.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'cobMappingStatus
        '
        Me.cobMappingStatus.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.cobMappingStatus.Location = New System.Drawing.Point(132, 65)
        Me.cobMappingStatus.Name = "cobMappingStatus"
        Me.cobMappingStatus.Size = New System.Drawing.Size(171, 21)
        Me.cobMappingStatus.TabIndex = 3
        '
        'rbtnOther
        '
        Me.rbtnOther.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.rbtnOther.AutoSize = True
        Me.rbtnOther.Location = New System.Drawing.Point(15, 45)
        Me.rbtnOther.Name = "rbtnOther"
        Me.rbtnOther.Size = New System.Drawing.Size(153, 17)
        Me.rbtnOther.TabIndex = 1
        Me.rbtnOther.Text = "Show all available statuses"
        Me.rbtnOther.UseVisualStyleBackColor = True
        '
        'rbtnMappingStatus
        '
        Me.rbtnMappingStatus.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.rbtnMappingStatus.AutoSize = True
        Me.rbtnMappingStatus.Location = New System.Drawing.Point(15, 66)
        Me.rbtnMappingStatus.Name = "rbtnMappingStatus"
        Me.rbtnMappingStatus.Size = New System.Drawing.Size(103, 17)
        Me.rbtnMappingStatus.TabIndex = 2
        Me.rbtnMappingStatus.Text = "Mapping Status:"
        Me.rbtnMappingStatus.UseVisualStyleBackColor = True
        '
        'frmDefineStatusesButtons
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.AutoScroll = True
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(320, 240)
        Me.ControlBox = False
        Me.Controls.Add(Me.rbtnMappingStatus)
        Me.Controls.Add(Me.rbtnOther)
        Me.Controls.Add(Me.lblError)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.cmdSave)
        Me.Controls.Add(Me.txtCaption)
        Me.Controls.Add(Me.lblCaption)
        Me.Controls.Add(Me.ChkStatusColor)
        Me.Controls.Add(Me.ChkUnkonwnReturning)
        Me.Controls.Add(Me.cobMappingStatus)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "frmDefineStatusesButtons"
        Me.Text = "Define Status Button"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents cmdCancel As System.Windows.Forms.Button
    Friend WithEvents cmdSave As System.Windows.Forms.Button
    Friend WithEvents txtCaption As System.Windows.Forms.TextBox
    Friend WithEvents lblCaption As System.Windows.Forms.Label
    Friend WithEvents ChkStatusColor As System.Windows.Forms.CheckBox
    Friend WithEvents ChkUnkonwnReturning As System.Windows.Forms.CheckBox
    Friend WithEvents lblError As System.Windows.Forms.Label
    Friend WithEvents cobMappingStatus As System.Windows.Forms.ComboBox
    Friend WithEvents rbtnOther As System.Windows.Forms.RadioButton
    Friend WithEvents rbtnMappingStatus As System.Windows.Forms.RadioButton
End Class
