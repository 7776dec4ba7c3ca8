<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmStatusDetail
    Inherits ElreVex.frmBase

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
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
        Me.cmdUpdate = New System.Windows.Forms.Button()
        Me.cmdPrevious = New System.Windows.Forms.Button()
        Me.cmdNext = New System.Windows.Forms.Button()
        Me.lblCustomer = New System.Windows.Forms.Label()
        Me.cboAccounts = New System.Windows.Forms.ComboBox()
        Me.cmdCancel = New System.Windows.Forms.Button()
        Me.cmdClear = New System.Windows.Forms.Button()
        Me.lblComment = New System.Windows.Forms.Label()
        Me.txtComment = New System.Windows.Forms.TextBox()
        Me.panelReturningButtons = New System.Windows.Forms.Panel()
        Me.lblLocation = New System.Windows.Forms.Label()
        Me.panelCustomReturnSetting = New System.Windows.Forms.Panel()
        Me.txtCustomReturningDate = New System.Windows.Forms.TextBox()
        Me.cboLocations = New System.Windows.Forms.ComboBox()
        Me.lblCounter = New System.Windows.Forms.Label()
        Me.panelCustomReturnSetting.SuspendLayout()
        Me.SuspendLayout()
        '
        'cmdUpdate
        '
        Me.cmdUpdate.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.cmdUpdate.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.cmdUpdate.Location = New System.Drawing.Point(202, 4)
        Me.cmdUpdate.Name = "cmdUpdate"
        Me.cmdUpdate.Size = New System.Drawing.Size(55, 25)
        Me.cmdUpdate.TabIndex = 2
        Me.cmdUpdate.Text = "Update"
        '
        'cmdPrevious
        '
        Me.cmdPrevious.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.cmdPrevious.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.cmdPrevious.Location = New System.Drawing.Point(59, 168)
        Me.cmdPrevious.Name = "cmdPrevious"
        Me.cmdPrevious.Size = New System.Drawing.Size(80, 25)
        Me.cmdPrevious.TabIndex = 4
        Me.cmdPrevious.Text = "<<Previous"
        Me.cmdPrevious.Visible = False
        '
        'cmdNext
        '
        Me.cmdNext.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.cmdNext.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.cmdNext.Location = New System.Drawing.Point(180, 168)
        Me.cmdNext.Name = "cmdNext"
        Me.cmdNext.Size = New System.Drawing.Size(80, 25)
        Me.cmdNext.TabIndex = 5
        Me.cmdNext.Text = "Next>>"
        Me.cmdNext.Visible = False
        '
        'lblCustomer
        '
        Me.lblCustomer.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.lblCustomer.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.lblCustomer.Location = New System.Drawing.Point(2, 51)
        Me.lblCustomer.Name = "lblCustomer"
        Me.lblCustomer.Size = New System.Drawing.Size(68, 18)
        Me.lblCustomer.TabIndex = 8
        Me.lblCustomer.Text = "Customer:"
        Me.lblCustomer.Visible = False
        '
        'cboAccounts
        '
        Me.cboAccounts.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.cboAccounts.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.cboAccounts.Location = New System.Drawing.Point(72, 49)
        Me.cboAccounts.Name = "cboAccounts"
        Me.cboAccounts.Size = New System.Drawing.Size(190, 21)
        Me.cboAccounts.TabIndex = 2
        Me.cboAccounts.Visible = False
        '
        'cmdCancel
        '
        Me.cmdCancel.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdCancel.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.cmdCancel.Location = New System.Drawing.Point(263, 208)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(55, 25)
        Me.cmdCancel.TabIndex = 6
        Me.cmdCancel.Text = "Cancel"
        '
        'cmdClear
        '
        Me.cmdClear.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.cmdClear.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.cmdClear.Location = New System.Drawing.Point(266, 13)
        Me.cmdClear.Name = "cmdClear"
        Me.cmdClear.Size = New System.Drawing.Size(52, 25)
        Me.cmdClear.TabIndex = 1
        Me.cmdClear.Text = "Clear"
        '
        'lblComment
        '
        Me.lblComment.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.lblComment.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.lblComment.Location = New System.Drawing.Point(2, 16)
        Me.lblComment.Name = "lblComment"
        Me.lblComment.Size = New System.Drawing.Size(68, 18)
        Me.lblComment.TabIndex = 9
        Me.lblComment.Text = "Comment:"
        '
        'txtComment
        '
        Me.txtComment.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.txtComment.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.txtComment.Location = New System.Drawing.Point(72, 5)
        Me.txtComment.Multiline = True
        Me.txtComment.Name = "txtComment"
        Me.txtComment.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtComment.Size = New System.Drawing.Size(190, 40)
        Me.txtComment.TabIndex = 0
        Me.txtComment.TabStop = False
        '
        'panelReturningButtons
        '
        Me.panelReturningButtons.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.panelReturningButtons.BackColor = System.Drawing.Color.Transparent
        Me.panelReturningButtons.Location = New System.Drawing.Point(0, 93)
        Me.panelReturningButtons.Name = "panelReturningButtons"
        Me.panelReturningButtons.Size = New System.Drawing.Size(320, 70)
        Me.panelReturningButtons.TabIndex = 4
        Me.panelReturningButtons.Visible = False
        '
        'lblLocation
        '
        Me.lblLocation.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.lblLocation.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.lblLocation.Location = New System.Drawing.Point(2, 73)
        Me.lblLocation.Name = "lblLocation"
        Me.lblLocation.Size = New System.Drawing.Size(68, 18)
        Me.lblLocation.TabIndex = 7
        Me.lblLocation.Text = "Location:"
        Me.lblLocation.Visible = False
        '
        'panelCustomReturnSetting
        '
        Me.panelCustomReturnSetting.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.panelCustomReturnSetting.BackColor = System.Drawing.Color.Transparent
        Me.panelCustomReturnSetting.Controls.Add(Me.txtCustomReturningDate)
        Me.panelCustomReturnSetting.Controls.Add(Me.cmdUpdate)
        Me.panelCustomReturnSetting.Location = New System.Drawing.Point(0, 204)
        Me.panelCustomReturnSetting.Name = "panelCustomReturnSetting"
        Me.panelCustomReturnSetting.Size = New System.Drawing.Size(260, 32)
        Me.panelCustomReturnSetting.TabIndex = 10
        '
        'txtCustomReturningDate
        '
        Me.txtCustomReturningDate.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.txtCustomReturningDate.BackColor = System.Drawing.SystemColors.Window
        Me.txtCustomReturningDate.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.txtCustomReturningDate.Location = New System.Drawing.Point(9, 7)
        Me.txtCustomReturningDate.Name = "txtCustomReturningDate"
        Me.txtCustomReturningDate.ReadOnly = True
        Me.txtCustomReturningDate.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtCustomReturningDate.Size = New System.Drawing.Size(187, 20)
        Me.txtCustomReturningDate.TabIndex = 11
        Me.txtCustomReturningDate.TabStop = False
        '
        'cboLocations
        '
        Me.cboLocations.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.cboLocations.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.cboLocations.Location = New System.Drawing.Point(72, 72)
        Me.cboLocations.Name = "cboLocations"
        Me.cboLocations.Size = New System.Drawing.Size(190, 21)
        Me.cboLocations.TabIndex = 3
        '
        'lblCounter
        '
        Me.lblCounter.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.lblCounter.Font = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Bold)
        Me.lblCounter.Location = New System.Drawing.Point(266, 49)
        Me.lblCounter.Name = "lblCounter"
        Me.lblCounter.Size = New System.Drawing.Size(50, 20)
        Me.lblCounter.TabIndex = 0
        Me.lblCounter.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'frmStatusDetail
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.AutoScroll = True
        Me.BackColor = System.Drawing.Color.White
        Me.BackgroundImageType = ElreVex.GlobalMessages.Backgrounds.StatusboardDetails
        Me.ClientSize = New System.Drawing.Size(320, 240)
        Me.ControlBox = False
        Me.Controls.Add(Me.lblCounter)
        Me.Controls.Add(Me.cboLocations)
        Me.Controls.Add(Me.panelReturningButtons)
        Me.Controls.Add(Me.cmdPrevious)
        Me.Controls.Add(Me.cmdNext)
        Me.Controls.Add(Me.cboAccounts)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.cmdClear)
        Me.Controls.Add(Me.txtComment)
        Me.Controls.Add(Me.lblLocation)
        Me.Controls.Add(Me.lblCustomer)
        Me.Controls.Add(Me.lblComment)
        Me.Controls.Add(Me.panelCustomReturnSetting)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "frmStatusDetail"
        Me.Text = "Status Detail"
        Me.panelCustomReturnSetting.ResumeLayout(False)
        Me.panelCustomReturnSetting.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents cmdClear As System.Windows.Forms.Button
    Friend WithEvents panelCustomReturnSetting As System.Windows.Forms.Panel
    Friend WithEvents txtCustomReturningDate As System.Windows.Forms.TextBox
End Class
