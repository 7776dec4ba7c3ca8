<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmRegistration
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

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.txtRegistrationCode = New System.Windows.Forms.TextBox
        Me.lblError = New System.Windows.Forms.Label
        Me.cmdExit = New System.Windows.Forms.Button
        Me.cmdOK = New System.Windows.Forms.Button
        Me.txtActivationCode = New System.Windows.Forms.TextBox
        Me.lblActivationCode = New System.Windows.Forms.Label
        Me.lblRegisterationCode = New System.Windows.Forms.Label
        Me.lblHeader = New System.Windows.Forms.Label
        Me.cmdCancel = New System.Windows.Forms.Button
        Me.panelKeyBoard = New System.Windows.Forms.Panel
        Me.keyboardControl = New HelperLibrary.Keyboard.KeyboardControl
        Me.panelKeyBoard.SuspendLayout()
        Me.SuspendLayout()
        '
        'txtRegistrationCode
        '
        Me.txtRegistrationCode.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.txtRegistrationCode.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.txtRegistrationCode.Location = New System.Drawing.Point(134, 20)
        Me.txtRegistrationCode.Name = "txtRegistrationCode"
        Me.txtRegistrationCode.ReadOnly = True
        Me.txtRegistrationCode.Size = New System.Drawing.Size(182, 20)
        Me.txtRegistrationCode.TabIndex = 26
        '
        'lblError
        '
        Me.lblError.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.lblError.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.lblError.ForeColor = System.Drawing.Color.Red
        Me.lblError.Location = New System.Drawing.Point(0, 187)
        Me.lblError.Name = "lblError"
        Me.lblError.Size = New System.Drawing.Size(320, 27)
        Me.lblError.TabIndex = 32
        Me.lblError.Text = "Invalid Registration Code"
        Me.lblError.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.lblError.Visible = False
        '
        'cmdExit
        '
        Me.cmdExit.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.cmdExit.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.cmdExit.Location = New System.Drawing.Point(7, 217)
        Me.cmdExit.Name = "cmdExit"
        Me.cmdExit.Size = New System.Drawing.Size(55, 22)
        Me.cmdExit.TabIndex = 25
        Me.cmdExit.Text = "Exit"
        '
        'cmdOK
        '
        Me.cmdOK.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.cmdOK.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.cmdOK.Location = New System.Drawing.Point(261, 217)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.Size = New System.Drawing.Size(55, 22)
        Me.cmdOK.TabIndex = 24
        Me.cmdOK.Text = "OK"
        '
        'txtActivationCode
        '
        Me.txtActivationCode.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.txtActivationCode.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.txtActivationCode.Location = New System.Drawing.Point(134, 42)
        Me.txtActivationCode.Name = "txtActivationCode"
        Me.txtActivationCode.Size = New System.Drawing.Size(182, 20)
        Me.txtActivationCode.TabIndex = 23
        Me.txtActivationCode.TabStop = False
        '
        'lblActivationCode
        '
        Me.lblActivationCode.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.lblActivationCode.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.lblActivationCode.Location = New System.Drawing.Point(7, 44)
        Me.lblActivationCode.Name = "lblActivationCode"
        Me.lblActivationCode.Size = New System.Drawing.Size(121, 16)
        Me.lblActivationCode.TabIndex = 33
        Me.lblActivationCode.Text = "Activation Code:"
        '
        'lblRegisterationCode
        '
        Me.lblRegisterationCode.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.lblRegisterationCode.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.lblRegisterationCode.Location = New System.Drawing.Point(7, 22)
        Me.lblRegisterationCode.Name = "lblRegisterationCode"
        Me.lblRegisterationCode.Size = New System.Drawing.Size(121, 16)
        Me.lblRegisterationCode.TabIndex = 34
        Me.lblRegisterationCode.Text = "Registration Code:"
        '
        'lblHeader
        '
        Me.lblHeader.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.lblHeader.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.lblHeader.Location = New System.Drawing.Point(0, 0)
        Me.lblHeader.Name = "lblHeader"
        Me.lblHeader.Size = New System.Drawing.Size(318, 16)
        Me.lblHeader.TabIndex = 35
        Me.lblHeader.Text = "EIOBoard Registration"
        Me.lblHeader.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'cmdCancel
        '
        Me.cmdCancel.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.cmdCancel.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.cmdCancel.Location = New System.Drawing.Point(201, 217)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(55, 22)
        Me.cmdCancel.TabIndex = 31
        Me.cmdCancel.Text = "Cancel"
        '
        'panelKeyBoard
        '
        Me.panelKeyBoard.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.panelKeyBoard.BackColor = System.Drawing.Color.Transparent
        Me.panelKeyBoard.Controls.Add(Me.keyboardControl)
        Me.panelKeyBoard.Location = New System.Drawing.Point(10, 70)
        Me.panelKeyBoard.Name = "panelKeyBoard"
        Me.panelKeyBoard.Size = New System.Drawing.Size(300, 100)
        Me.panelKeyBoard.TabIndex = 0
        Me.panelKeyBoard.Visible = False
        '
        'keyboardControl
        '
        Me.keyboardControl.BackColor = System.Drawing.Color.Transparent
        Me.keyboardControl.Dock = System.Windows.Forms.DockStyle.Fill
        Me.keyboardControl.KeyboardKeyDown = Nothing
        Me.keyboardControl.KeyboardKeyHover = Nothing
        Me.keyboardControl.KeyboardType = HelperLibrary.Keyboard.KeyboardControl.KeyboardTypes.TCP_IP
        Me.keyboardControl.Location = New System.Drawing.Point(0, 0)
        Me.keyboardControl.Margin = New System.Windows.Forms.Padding(3, 0, 0, 0)
        Me.keyboardControl.Name = "keyboardControl"
        Me.keyboardControl.Size = New System.Drawing.Size(300, 100)
        Me.keyboardControl.TabIndex = 30
        '
        'frmRegistration
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.AutoScroll = True
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(320, 240)
        Me.ControlBox = False
        Me.Controls.Add(Me.panelKeyBoard)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.txtRegistrationCode)
        Me.Controls.Add(Me.lblError)
        Me.Controls.Add(Me.cmdExit)
        Me.Controls.Add(Me.cmdOK)
        Me.Controls.Add(Me.txtActivationCode)
        Me.Controls.Add(Me.lblActivationCode)
        Me.Controls.Add(Me.lblRegisterationCode)
        Me.Controls.Add(Me.lblHeader)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "frmRegistration"
        Me.Text = "EIOBoard Registration"
        Me.TopMost = True
        Me.panelKeyBoard.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
