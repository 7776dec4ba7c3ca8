<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmKeyBoard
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
        Me.cmdEnter = New System.Windows.Forms.Button()
        Me.cmdCancel = New System.Windows.Forms.Button()
        Me.txtKeyboardResults = New System.Windows.Forms.TextBox()
        Me.keyboardControl = New HelperLibrary.Keyboard.KeyboardControl()
        Me.SuspendLayout()
        '
        'cmdEnter
        '
        Me.cmdEnter.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdEnter.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.cmdEnter.Location = New System.Drawing.Point(166, 206)
        Me.cmdEnter.Name = "cmdEnter"
        Me.cmdEnter.Size = New System.Drawing.Size(69, 24)
        Me.cmdEnter.TabIndex = 1
        Me.cmdEnter.Text = "Enter"
        '
        'cmdCancel
        '
        Me.cmdCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdCancel.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.cmdCancel.Location = New System.Drawing.Point(241, 206)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(69, 24)
        Me.cmdCancel.TabIndex = 2
        Me.cmdCancel.Text = "Cancel"
        '
        'txtKeyboardResults
        '
        Me.txtKeyboardResults.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtKeyboardResults.Location = New System.Drawing.Point(5, 8)
        Me.txtKeyboardResults.Name = "txtKeyboardResults"
        Me.txtKeyboardResults.Size = New System.Drawing.Size(310, 20)
        Me.txtKeyboardResults.TabIndex = 0
        '
        'keyboardControl
        '
        Me.keyboardControl.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.keyboardControl.BackColor = System.Drawing.Color.Transparent
        Me.keyboardControl.KeyboardKeyDown = Nothing
        Me.keyboardControl.KeyboardKeyHover = Nothing
        Me.keyboardControl.KeyboardType = HelperLibrary.Keyboard.KeyboardControl.KeyboardTypes.Alphanumeric
        Me.keyboardControl.Location = New System.Drawing.Point(5, 31)
        Me.keyboardControl.Margin = New System.Windows.Forms.Padding(3, 0, 0, 0)
        Me.keyboardControl.Name = "keyboardControl"
        Me.keyboardControl.Size = New System.Drawing.Size(310, 165)
        Me.keyboardControl.TabIndex = 28
        '
        'frmKeyBoard
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(320, 237)
        Me.ControlBox = False
        Me.Controls.Add(Me.keyboardControl)
        Me.Controls.Add(Me.cmdEnter)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.txtKeyboardResults)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "frmKeyBoard"
        Me.Text = "KeyBoard"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
