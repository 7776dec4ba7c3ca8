<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmCardEnrollment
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
    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.lblUser = New System.Windows.Forms.Label()
        Me.cmboUsers = New System.Windows.Forms.ComboBox()
        Me.lblMessage = New System.Windows.Forms.Label()
        Me.txtCardID = New System.Windows.Forms.TextBox()
        Me.lblError = New System.Windows.Forms.Label()
        Me.cmdClearBadge = New System.Windows.Forms.Button()
        Me.cmdClose = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'lblUser
        '
        Me.lblUser.Font = New System.Drawing.Font("Muli", 8.25!, System.Drawing.FontStyle.Bold)
        Me.lblUser.Location = New System.Drawing.Point(0, 4)
        Me.lblUser.Name = "lblUser"
        Me.lblUser.Size = New System.Drawing.Size(320, 20)
        Me.lblUser.Text = "Select the user to associate the badge with"
        Me.lblUser.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'cmboUsers
        '
        Me.cmboUsers.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmboUsers.Font = New System.Drawing.Font("Muli", 8.25!)
        Me.cmboUsers.Location = New System.Drawing.Point(40, 28)
        Me.cmboUsers.Name = "cmboUsers"
        Me.cmboUsers.Size = New System.Drawing.Size(240, 21)
        Me.cmboUsers.TabIndex = 0
        '
        'lblMessage
        '
        Me.lblMessage.Font = New System.Drawing.Font("Muli", 8.25!, System.Drawing.FontStyle.Bold)
        Me.lblMessage.Location = New System.Drawing.Point(0, 60)
        Me.lblMessage.Name = "lblMessage"
        Me.lblMessage.Size = New System.Drawing.Size(320, 20)
        Me.lblMessage.Text = "Please present your badge to the reader"
        Me.lblMessage.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtCardID
        '
        Me.txtCardID.Font = New System.Drawing.Font("Muli", 8.25!)
        Me.txtCardID.Location = New System.Drawing.Point(40, 84)
        Me.txtCardID.Name = "txtCardID"
        Me.txtCardID.ReadOnly = True
        Me.txtCardID.Size = New System.Drawing.Size(240, 21)
        Me.txtCardID.TabStop = False
        '
        'lblError
        '
        Me.lblError.Font = New System.Drawing.Font("Muli", 8.25!, System.Drawing.FontStyle.Bold)
        Me.lblError.ForeColor = System.Drawing.Color.Red
        Me.lblError.Location = New System.Drawing.Point(0, 112)
        Me.lblError.Name = "lblError"
        Me.lblError.Size = New System.Drawing.Size(320, 40)
        Me.lblError.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'cmdClearBadge
        '
        Me.cmdClearBadge.Font = New System.Drawing.Font("Muli", 8.25!, System.Drawing.FontStyle.Bold)
        Me.cmdClearBadge.Location = New System.Drawing.Point(40, 190)
        Me.cmdClearBadge.Name = "cmdClearBadge"
        Me.cmdClearBadge.Size = New System.Drawing.Size(110, 40)
        Me.cmdClearBadge.TabIndex = 1
        Me.cmdClearBadge.Text = "Clear Badge"
        '
        'cmdClose
        '
        Me.cmdClose.Font = New System.Drawing.Font("Muli", 8.25!, System.Drawing.FontStyle.Bold)
        Me.cmdClose.Location = New System.Drawing.Point(170, 190)
        Me.cmdClose.Name = "cmdClose"
        Me.cmdClose.Size = New System.Drawing.Size(110, 40)
        Me.cmdClose.TabIndex = 2
        Me.cmdClose.Text = "Close"
        '
        'frmCardEnrollment
        '
        Me.ClientSize = New System.Drawing.Size(320, 240)
        Me.Controls.Add(Me.lblUser)
        Me.Controls.Add(Me.cmboUsers)
        Me.Controls.Add(Me.lblMessage)
        Me.Controls.Add(Me.txtCardID)
        Me.Controls.Add(Me.lblError)
        Me.Controls.Add(Me.cmdClearBadge)
        Me.Controls.Add(Me.cmdClose)
        Me.Name = "frmCardEnrollment"
        Me.Text = "Card Enrollment"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents lblUser As System.Windows.Forms.Label
    Friend WithEvents cmboUsers As System.Windows.Forms.ComboBox
    Friend WithEvents lblMessage As System.Windows.Forms.Label
    Friend WithEvents txtCardID As System.Windows.Forms.TextBox
    Friend WithEvents lblError As System.Windows.Forms.Label
    Friend WithEvents cmdClearBadge As System.Windows.Forms.Button
    Friend WithEvents cmdClose As System.Windows.Forms.Button
End Class
