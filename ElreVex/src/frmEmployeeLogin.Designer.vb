<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmEmployeeLogin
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

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.lblErrorMessage = New System.Windows.Forms.Label()
        Me.txtUserID = New System.Windows.Forms.TextBox()
        Me.PanelKeyboard = New System.Windows.Forms.Panel()
        Me.keyboardControl = New HelperLibrary.Keyboard.KeyboardControl()
        Me.cmdBack = New System.Windows.Forms.Button()
        Me.cmdLogin = New System.Windows.Forms.Button()
        Me.PanelKeyboard.SuspendLayout()
        Me.SuspendLayout()
        '
        'lblErrorMessage
        '
        Me.lblErrorMessage.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.lblErrorMessage.Font = New System.Drawing.Font("Muli", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblErrorMessage.ForeColor = System.Drawing.Color.Black
        Me.lblErrorMessage.Location = New System.Drawing.Point(0, 4)
        Me.lblErrorMessage.Name = "lblErrorMessage"
        Me.lblErrorMessage.Size = New System.Drawing.Size(320, 20)
        Me.lblErrorMessage.TabIndex = 0
        Me.lblErrorMessage.Text = "Please enter your User ID"
        Me.lblErrorMessage.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtUserID
        '
        Me.txtUserID.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.txtUserID.Font = New System.Drawing.Font("Muli", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtUserID.Location = New System.Drawing.Point(60, 28)
        Me.txtUserID.Name = "txtUserID"
        Me.txtUserID.Size = New System.Drawing.Size(200, 24)
        Me.txtUserID.TabIndex = 1
        Me.txtUserID.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'PanelKeyboard
        '
        Me.PanelKeyboard.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.PanelKeyboard.BackColor = System.Drawing.Color.Transparent
        Me.PanelKeyboard.Controls.Add(Me.keyboardControl)
        Me.PanelKeyboard.Location = New System.Drawing.Point(10, 58)
        Me.PanelKeyboard.Name = "PanelKeyboard"
        Me.PanelKeyboard.Size = New System.Drawing.Size(300, 150)
        Me.PanelKeyboard.TabIndex = 2
        Me.PanelKeyboard.Visible = False
        '
        'keyboardControl
        '
        Me.keyboardControl.BackColor = System.Drawing.Color.Transparent
        Me.keyboardControl.Dock = System.Windows.Forms.DockStyle.Fill
        Me.keyboardControl.Font = New System.Drawing.Font("Mulish SemiBold", 8.249999!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.keyboardControl.KeyboardType = HelperLibrary.Keyboard.KeyboardControl.KeyboardTypes.Full
        Me.keyboardControl.Location = New System.Drawing.Point(0, 0)
        Me.keyboardControl.Margin = New System.Windows.Forms.Padding(3, 0, 0, 0)
        Me.keyboardControl.Name = "keyboardControl"
        Me.keyboardControl.Size = New System.Drawing.Size(300, 150)
        Me.keyboardControl.TabIndex = 0
        '
        'cmdBack
        '
        Me.cmdBack.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.cmdBack.Font = New System.Drawing.Font("Muli", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdBack.Location = New System.Drawing.Point(7, 214)
        Me.cmdBack.Name = "cmdBack"
        Me.cmdBack.Size = New System.Drawing.Size(55, 22)
        Me.cmdBack.TabIndex = 4
        Me.cmdBack.Text = "Back"
        '
        'cmdLogin
        '
        Me.cmdLogin.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.cmdLogin.Font = New System.Drawing.Font("Muli", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdLogin.Location = New System.Drawing.Point(258, 214)
        Me.cmdLogin.Name = "cmdLogin"
        Me.cmdLogin.Size = New System.Drawing.Size(55, 22)
        Me.cmdLogin.TabIndex = 3
        Me.cmdLogin.Text = "Login"
        '
        'frmEmployeeLogin
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.Color.White
        Me.BackgroundImageType = ElreVex.GlobalMessages.Backgrounds.EmployeeLogin
        Me.ClientSize = New System.Drawing.Size(320, 240)
        Me.ControlBox = False
        Me.Controls.Add(Me.lblErrorMessage)
        Me.Controls.Add(Me.txtUserID)
        Me.Controls.Add(Me.PanelKeyboard)
        Me.Controls.Add(Me.cmdBack)
        Me.Controls.Add(Me.cmdLogin)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "frmEmployeeLogin"
        Me.Text = "Employee Login"
        Me.PanelKeyboard.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblErrorMessage As System.Windows.Forms.Label
    Friend WithEvents txtUserID As System.Windows.Forms.TextBox
    Friend WithEvents PanelKeyboard As System.Windows.Forms.Panel
    Friend WithEvents keyboardControl As HelperLibrary.Keyboard.KeyboardControl
    Friend WithEvents cmdBack As System.Windows.Forms.Button
    Friend WithEvents cmdLogin As System.Windows.Forms.Button
End Class
