<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmEnterAdminPassword
    Inherits System.Windows.Forms.Form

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
        Me.btnOK = New System.Windows.Forms.Button()
        Me.lblMessage = New System.Windows.Forms.Label()
        Me.txtAdminPassword = New System.Windows.Forms.TextBox()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.PanelKeyboard = New System.Windows.Forms.Panel()
        Me.keyboardControlNumeric = New HelperLibrary.Keyboard.KeyboardControl()
        Me.PanelKeyboard.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnOK
        '
        Me.btnOK.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.btnOK.BackColor = System.Drawing.Color.FromArgb(CType(CType(119, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(35, Byte), Integer))
        Me.btnOK.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnOK.Font = New System.Drawing.Font("Muli", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnOK.ForeColor = System.Drawing.Color.White
        Me.btnOK.Location = New System.Drawing.Point(80, 184)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(68, 28)
        Me.btnOK.TabIndex = 28
        Me.btnOK.Text = "OK"
        Me.btnOK.UseMnemonic = False
        Me.btnOK.UseVisualStyleBackColor = False
        '
        'lblMessage
        '
        Me.lblMessage.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.lblMessage.Font = New System.Drawing.Font("Muli", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMessage.ForeColor = System.Drawing.Color.Black
        Me.lblMessage.Location = New System.Drawing.Point(3, 6)
        Me.lblMessage.Name = "lblMessage"
        Me.lblMessage.Size = New System.Drawing.Size(312, 22)
        Me.lblMessage.TabIndex = 31
        Me.lblMessage.Text = "Please Enter Admin Password"
        Me.lblMessage.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'txtAdminPassword
        '
        Me.txtAdminPassword.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.txtAdminPassword.Font = New System.Drawing.Font("Muli", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtAdminPassword.Location = New System.Drawing.Point(80, 31)
        Me.txtAdminPassword.Name = "txtAdminPassword"
        Me.txtAdminPassword.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtAdminPassword.Size = New System.Drawing.Size(158, 24)
        Me.txtAdminPassword.TabIndex = 15
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.btnCancel.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(28, Byte), Integer), CType(CType(23, Byte), Integer))
        Me.btnCancel.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnCancel.Font = New System.Drawing.Font("Muli", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnCancel.ForeColor = System.Drawing.Color.White
        Me.btnCancel.Location = New System.Drawing.Point(170, 184)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(68, 28)
        Me.btnCancel.TabIndex = 30
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.UseMnemonic = False
        Me.btnCancel.UseVisualStyleBackColor = False
        '
        'PanelKeyboard
        '
        Me.PanelKeyboard.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.PanelKeyboard.BackColor = System.Drawing.Color.Transparent
        Me.PanelKeyboard.Controls.Add(Me.keyboardControlNumeric)
        Me.PanelKeyboard.Font = New System.Drawing.Font("Muli", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.PanelKeyboard.Location = New System.Drawing.Point(80, 54)
        Me.PanelKeyboard.Name = "PanelKeyboard"
        Me.PanelKeyboard.Size = New System.Drawing.Size(158, 121)
        Me.PanelKeyboard.TabIndex = 32
        Me.PanelKeyboard.Visible = False
        '
        'keyboardControlNumeric
        '
        Me.keyboardControlNumeric.BackColor = System.Drawing.Color.Transparent
        Me.keyboardControlNumeric.Dock = System.Windows.Forms.DockStyle.Fill
        Me.keyboardControlNumeric.Font = New System.Drawing.Font("Mulish SemiBold", 8.249999!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.keyboardControlNumeric.KeyboardKeyDown = Nothing
        Me.keyboardControlNumeric.KeyboardKeyHover = Nothing
        Me.keyboardControlNumeric.KeyboardType = Nothing
        Me.keyboardControlNumeric.Location = New System.Drawing.Point(0, 0)
        Me.keyboardControlNumeric.Margin = New System.Windows.Forms.Padding(3, 0, 0, 0)
        Me.keyboardControlNumeric.Name = "keyboardControlNumeric"
        Me.keyboardControlNumeric.Size = New System.Drawing.Size(158, 121)
        Me.keyboardControlNumeric.TabIndex = 29
        '
        'frmEnterAdminPassword
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(318, 215)
        Me.ControlBox = False
        Me.Controls.Add(Me.PanelKeyboard)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.lblMessage)
        Me.Controls.Add(Me.txtAdminPassword)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "frmEnterAdminPassword"
        Me.Text = "Admin Password"
        Me.PanelKeyboard.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents btnOK As Button
    Friend WithEvents lblMessage As Label
    Friend WithEvents txtAdminPassword As TextBox
    Friend WithEvents btnCancel As Button
    Friend WithEvents PanelKeyboard As Panel
    Protected WithEvents keyboardControlNumeric As HelperLibrary.Keyboard.KeyboardControl
End Class
