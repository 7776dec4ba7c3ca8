<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmFingerPrintRegConfirm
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
        Me.cmdYes = New System.Windows.Forms.Button()
        Me.lblHeader = New System.Windows.Forms.Label()
        Me.cmdTryAgain = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'cmdYes
        '
        Me.cmdYes.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.cmdYes.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.cmdYes.Location = New System.Drawing.Point(74, 63)
        Me.cmdYes.Name = "cmdYes"
        Me.cmdYes.Size = New System.Drawing.Size(55, 22)
        Me.cmdYes.TabIndex = 3
        Me.cmdYes.Text = "Yes"
        '
        'lblHeader
        '
        Me.lblHeader.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.lblHeader.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.lblHeader.Location = New System.Drawing.Point(9, 11)
        Me.lblHeader.Name = "lblHeader"
        Me.lblHeader.Size = New System.Drawing.Size(252, 36)
        Me.lblHeader.TabIndex = 7
        Me.lblHeader.Text = "Sorry, you are not registered on the system, would you like to enroll your finger" &
    "print now?"
        Me.lblHeader.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'cmdTryAgain
        '
        Me.cmdTryAgain.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.cmdTryAgain.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.cmdTryAgain.Location = New System.Drawing.Point(135, 63)
        Me.cmdTryAgain.Name = "cmdTryAgain"
        Me.cmdTryAgain.Size = New System.Drawing.Size(55, 22)
        Me.cmdTryAgain.TabIndex = 6
        Me.cmdTryAgain.Text = "Try Again"
        '
        'frmFingerPrintRegConfirm
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.AutoScroll = True
        Me.BackColor = System.Drawing.Color.White
        Me.BackgroundImageType = GlobalMessages.Backgrounds.FingerPrint
        Me.ClientSize = New System.Drawing.Size(264, 98)
        Me.ControlBox = False
        Me.Controls.Add(Me.cmdTryAgain)
        Me.Controls.Add(Me.cmdYes)
        Me.Controls.Add(Me.lblHeader)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "frmFingerPrintRegConfirm"
        Me.Text = "EIOBoard Registration"
        Me.ResumeLayout(False)

    End Sub
End Class
