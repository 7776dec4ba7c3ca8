<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmStatusDetail
    Inherits frmBase

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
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
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.cmdUpdate = New System.Windows.Forms.Button()
        Me.cmdPrevious = New System.Windows.Forms.Button()
        Me.cmdNext = New System.Windows.Forms.Button()
        Me.lblCustomer = New System.Windows.Forms.Label()
        Me.cboAccounts = New System.Windows.Forms.ComboBox()
        Me.cmdCancel = New System.Windows.Forms.Button()
        Me.lblComment = New System.Windows.Forms.Label()
        Me.txtComment = New System.Windows.Forms.TextBox()
        Me.panelReturningButtons = New System.Windows.Forms.Panel()
        Me.lblLocation = New System.Windows.Forms.Label()
        Me.cboLocations = New System.Windows.Forms.ComboBox()
        Me.lblCounter = New System.Windows.Forms.Label()
        Me.lblCustomReturningTime = New System.Windows.Forms.Label()
        Me.lblReturnTime = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'cmdUpdate
        '
        Me.cmdUpdate.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.cmdUpdate.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.249999!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdUpdate.Location = New System.Drawing.Point(273, 239)
        Me.cmdUpdate.Name = "cmdUpdate"
        Me.cmdUpdate.Size = New System.Drawing.Size(110, 37)
        Me.cmdUpdate.TabIndex = 2
        Me.cmdUpdate.Text = "Update"
        '
        'cmdPrevious
        '
        Me.cmdPrevious.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.cmdPrevious.Font = New System.Drawing.Font("Muli", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdPrevious.Location = New System.Drawing.Point(273, 209)
        Me.cmdPrevious.Name = "cmdPrevious"
        Me.cmdPrevious.Size = New System.Drawing.Size(26, 37)
        Me.cmdPrevious.TabIndex = 4
        Me.cmdPrevious.Text = "<<"
        Me.cmdPrevious.Visible = False
        '
        'cmdNext
        '
        Me.cmdNext.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.cmdNext.Font = New System.Drawing.Font("Muli", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdNext.Location = New System.Drawing.Point(316, 209)
        Me.cmdNext.Name = "cmdNext"
        Me.cmdNext.Size = New System.Drawing.Size(26, 37)
        Me.cmdNext.TabIndex = 5
        Me.cmdNext.Text = ">>"
        Me.cmdNext.Visible = False
        '
        'lblCustomer
        '
        Me.lblCustomer.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.lblCustomer.Font = New System.Drawing.Font("Muli", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCustomer.Location = New System.Drawing.Point(201, 24)
        Me.lblCustomer.Name = "lblCustomer"
        Me.lblCustomer.Size = New System.Drawing.Size(100, 18)
        Me.lblCustomer.TabIndex = 8
        Me.lblCustomer.Text = "Customer"
        Me.lblCustomer.Visible = False
        '
        'cboAccounts
        '
        Me.cboAccounts.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.cboAccounts.Font = New System.Drawing.Font("Muli", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboAccounts.Location = New System.Drawing.Point(204, 45)
        Me.cboAccounts.Name = "cboAccounts"
        Me.cboAccounts.Size = New System.Drawing.Size(151, 24)
        Me.cboAccounts.TabIndex = 2
        Me.cboAccounts.Visible = False
        '
        'cmdCancel
        '
        Me.cmdCancel.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdCancel.Font = New System.Drawing.Font("Muli", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdCancel.Location = New System.Drawing.Point(12, 240)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(80, 37)
        Me.cmdCancel.TabIndex = 6
        Me.cmdCancel.Text = "Cancel"
        '
        'lblComment
        '
        Me.lblComment.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.lblComment.Font = New System.Drawing.Font("Muli", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblComment.Location = New System.Drawing.Point(11, 24)
        Me.lblComment.Name = "lblComment"
        Me.lblComment.Size = New System.Drawing.Size(86, 18)
        Me.lblComment.TabIndex = 9
        Me.lblComment.Text = "Comment"
        '
        'txtComment
        '
        Me.txtComment.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.txtComment.Font = New System.Drawing.Font("Muli", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtComment.Location = New System.Drawing.Point(12, 45)
        Me.txtComment.Multiline = True
        Me.txtComment.Name = "txtComment"
        Me.txtComment.Size = New System.Drawing.Size(186, 94)
        Me.txtComment.TabIndex = 0
        Me.txtComment.TabStop = False
        '
        'panelReturningButtons
        '
        Me.panelReturningButtons.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.panelReturningButtons.BackColor = System.Drawing.Color.Transparent
        Me.panelReturningButtons.Font = New System.Drawing.Font("Muli", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.panelReturningButtons.Location = New System.Drawing.Point(15, 168)
        Me.panelReturningButtons.Name = "panelReturningButtons"
        Me.panelReturningButtons.Size = New System.Drawing.Size(340, 44)
        Me.panelReturningButtons.TabIndex = 4
        Me.panelReturningButtons.Visible = False
        '
        'lblLocation
        '
        Me.lblLocation.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.lblLocation.Font = New System.Drawing.Font("Muli", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLocation.Location = New System.Drawing.Point(204, 88)
        Me.lblLocation.Name = "lblLocation"
        Me.lblLocation.Size = New System.Drawing.Size(100, 18)
        Me.lblLocation.TabIndex = 7
        Me.lblLocation.Text = "Location:"
        Me.lblLocation.Visible = False
        '
        'cboLocations
        '
        Me.cboLocations.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.cboLocations.Font = New System.Drawing.Font("Muli", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboLocations.Location = New System.Drawing.Point(204, 111)
        Me.cboLocations.Name = "cboLocations"
        Me.cboLocations.Size = New System.Drawing.Size(151, 24)
        Me.cboLocations.TabIndex = 3
        '
        'lblCounter
        '
        Me.lblCounter.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.lblCounter.Font = New System.Drawing.Font("Muli", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCounter.Location = New System.Drawing.Point(313, 9)
        Me.lblCounter.Name = "lblCounter"
        Me.lblCounter.Size = New System.Drawing.Size(50, 20)
        Me.lblCounter.TabIndex = 0
        Me.lblCounter.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'lblCustomReturningTime
        '
        Me.lblCustomReturningTime.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.lblCustomReturningTime.AutoSize = True
        Me.lblCustomReturningTime.Font = New System.Drawing.Font("Muli", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCustomReturningTime.Location = New System.Drawing.Point(15, 270)
        Me.lblCustomReturningTime.Name = "lblCustomReturningTime"
        Me.lblCustomReturningTime.Size = New System.Drawing.Size(0, 16)
        Me.lblCustomReturningTime.TabIndex = 11
        Me.lblCustomReturningTime.Visible = False
        '
        'lblReturnTime
        '
        Me.lblReturnTime.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.lblReturnTime.AutoSize = True
        Me.lblReturnTime.Font = New System.Drawing.Font("Muli", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblReturnTime.Location = New System.Drawing.Point(8, 145)
        Me.lblReturnTime.Margin = New System.Windows.Forms.Padding(0)
        Me.lblReturnTime.Name = "lblReturnTime"
        Me.lblReturnTime.Size = New System.Drawing.Size(81, 16)
        Me.lblReturnTime.TabIndex = 12
        Me.lblReturnTime.Text = "RETURN TIME:"
        '
        'frmStatusDetail
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.AutoScroll = True
        Me.BackColor = System.Drawing.Color.White
        Me.BackgroundImageType = GlobalMessages.Backgrounds.StatusboardDetails
        Me.ClientSize = New System.Drawing.Size(369, 278)
        Me.ControlBox = False
        Me.Controls.Add(Me.lblReturnTime)
        Me.Controls.Add(Me.lblCustomReturningTime)
        Me.Controls.Add(Me.cmdUpdate)
        Me.Controls.Add(Me.lblCounter)
        Me.Controls.Add(Me.cboLocations)
        Me.Controls.Add(Me.panelReturningButtons)
        Me.Controls.Add(Me.cmdPrevious)
        Me.Controls.Add(Me.cmdNext)
        Me.Controls.Add(Me.cboAccounts)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.txtComment)
        Me.Controls.Add(Me.lblLocation)
        Me.Controls.Add(Me.lblCustomer)
        Me.Controls.Add(Me.lblComment)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "frmStatusDetail"
        Me.Text = "Status Detail"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents cmdUpdate As Button
    Friend WithEvents cmdPrevious As Button
    Friend WithEvents cmdNext As Button
    Friend WithEvents lblCustomer As Label
    Friend WithEvents cboAccounts As ComboBox
    Friend WithEvents cmdCancel As Button
    Friend WithEvents lblComment As Label
    Friend WithEvents txtComment As TextBox
    Friend WithEvents panelReturningButtons As Panel
    Friend WithEvents lblLocation As Label
    Friend WithEvents cboLocations As ComboBox
    Friend WithEvents lblCounter As Label
    Friend WithEvents lblCustomReturningTime As Label
    Friend WithEvents lblReturnTime As Label
End Class
