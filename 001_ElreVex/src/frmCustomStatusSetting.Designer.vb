<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmCustomStatusSetting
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
        Me.lblMappingStatus = New System.Windows.Forms.Label()
        Me.cobMappingStatus = New System.Windows.Forms.ComboBox()
        Me.lblCaption = New System.Windows.Forms.Label()
        Me.txtCaption = New System.Windows.Forms.TextBox()
        Me.cmdSave = New System.Windows.Forms.Button()
        Me.cmdCancel = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'lblError
        '
        Me.lblError.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.lblError.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.lblError.ForeColor = System.Drawing.Color.Red
        Me.lblError.Location = New System.Drawing.Point(9, 6)
        Me.lblError.Name = "lblError"
        Me.lblError.Size = New System.Drawing.Size(300, 35)
        Me.lblError.TabIndex = 0
        Me.lblError.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'lblMappingStatus
        '
        Me.lblMappingStatus.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.lblMappingStatus.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.lblMappingStatus.Location = New System.Drawing.Point(15, 68)
        Me.lblMappingStatus.Name = "lblMappingStatus"
        Me.lblMappingStatus.Size = New System.Drawing.Size(110, 15)
        Me.lblMappingStatus.TabIndex = 1
        Me.lblMappingStatus.Text = "Mapping Status:"
        '
        'cobMappingStatus
        '
        Me.cobMappingStatus.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.cobMappingStatus.Location = New System.Drawing.Point(132, 65)
        Me.cobMappingStatus.Name = "cobMappingStatus"
        Me.cobMappingStatus.Size = New System.Drawing.Size(171, 21)
        Me.cobMappingStatus.TabIndex = 2
        '
        'lblCaption
        '
        Me.lblCaption.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.lblCaption.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.lblCaption.Location = New System.Drawing.Point(15, 95)
        Me.lblCaption.Name = "lblCaption"
        Me.lblCaption.Size = New System.Drawing.Size(110, 15)
        Me.lblCaption.TabIndex = 3
        Me.lblCaption.Text = "Caption:"
        '
        'txtCaption
        '
        Me.txtCaption.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.txtCaption.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.txtCaption.Location = New System.Drawing.Point(132, 92)
        Me.txtCaption.MaxLength = 100
        Me.txtCaption.Name = "txtCaption"
        Me.txtCaption.Size = New System.Drawing.Size(171, 20)
        Me.txtCaption.TabIndex = 4
        '
        'cmdSave
        '
        Me.cmdSave.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.cmdSave.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.cmdSave.Location = New System.Drawing.Point(61, 176)
        Me.cmdSave.Name = "cmdSave"
        Me.cmdSave.Size = New System.Drawing.Size(70, 25)
        Me.cmdSave.TabIndex = 5
        Me.cmdSave.Text = "&Save"
        '
        'cmdCancel
        '
        Me.cmdCancel.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.cmdCancel.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.cmdCancel.Location = New System.Drawing.Point(189, 176)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(70, 25)
        Me.cmdCancel.TabIndex = 6
        Me.cmdCancel.Text = "&Cancel"
        '
        'frmCustomStatusSetting
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(320, 240)
        Me.ControlBox = False
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.cmdSave)
        Me.Controls.Add(Me.txtCaption)
        Me.Controls.Add(Me.lblCaption)
        Me.Controls.Add(Me.cobMappingStatus)
        Me.Controls.Add(Me.lblMappingStatus)
        Me.Controls.Add(Me.lblError)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "frmCustomStatusSetting"
        Me.Text = "Custom Status Setting"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblError As System.Windows.Forms.Label
    Friend WithEvents lblMappingStatus As System.Windows.Forms.Label
    Friend WithEvents cobMappingStatus As System.Windows.Forms.ComboBox
    Friend WithEvents lblCaption As System.Windows.Forms.Label
    Friend WithEvents txtCaption As System.Windows.Forms.TextBox
    Friend WithEvents cmdSave As System.Windows.Forms.Button
    Friend WithEvents cmdCancel As System.Windows.Forms.Button
End Class
