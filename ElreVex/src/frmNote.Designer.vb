<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmNote
    Inherits frmBase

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
        Me.txtMessage = New System.Windows.Forms.TextBox
        Me.lblMessage = New System.Windows.Forms.Label
        Me.lblFromValue = New System.Windows.Forms.Label
        Me.lblSentDate = New System.Windows.Forms.Label
        Me.lblSent = New System.Windows.Forms.Label
        Me.lblFrom = New System.Windows.Forms.Label
        Me.cmdBack = New System.Windows.Forms.Button
        Me.lblCounter = New System.Windows.Forms.Label
        Me.SuspendLayout()
        '
        'txtMessage
        '
        Me.txtMessage.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.txtMessage.Font = New System.Drawing.Font("Muli", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtMessage.Location = New System.Drawing.Point(73, 79)
        Me.txtMessage.Multiline = True
        Me.txtMessage.Name = "txtMessage"
        Me.txtMessage.ReadOnly = True
        Me.txtMessage.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtMessage.Size = New System.Drawing.Size(243, 131)
        Me.txtMessage.TabIndex = 12
        Me.txtMessage.TabStop = False
        '
        'lblMessage
        '
        Me.lblMessage.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.lblMessage.Font = New System.Drawing.Font("Muli", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMessage.Location = New System.Drawing.Point(4, 79)
        Me.lblMessage.Name = "lblMessage"
        Me.lblMessage.Size = New System.Drawing.Size(63, 20)
        Me.lblMessage.TabIndex = 33
        Me.lblMessage.Text = "Message"
        '
        'lblFromValue
        '
        Me.lblFromValue.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.lblFromValue.Font = New System.Drawing.Font("Muli", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFromValue.Location = New System.Drawing.Point(73, 54)
        Me.lblFromValue.Name = "lblFromValue"
        Me.lblFromValue.Size = New System.Drawing.Size(240, 20)
        Me.lblFromValue.TabIndex = 34
        '
        'lblSentDate
        '
        Me.lblSentDate.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.lblSentDate.Font = New System.Drawing.Font("Muli", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSentDate.Location = New System.Drawing.Point(73, 30)
        Me.lblSentDate.Name = "lblSentDate"
        Me.lblSentDate.Size = New System.Drawing.Size(240, 20)
        Me.lblSentDate.TabIndex = 35
        '
        'lblSent
        '
        Me.lblSent.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.lblSent.Font = New System.Drawing.Font("Muli", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSent.Location = New System.Drawing.Point(4, 31)
        Me.lblSent.Name = "lblSent"
        Me.lblSent.Size = New System.Drawing.Size(51, 18)
        Me.lblSent.TabIndex = 36
        Me.lblSent.Text = "Sent"
        '
        'lblFrom
        '
        Me.lblFrom.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.lblFrom.Font = New System.Drawing.Font("Muli", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFrom.Location = New System.Drawing.Point(4, 55)
        Me.lblFrom.Name = "lblFrom"
        Me.lblFrom.Size = New System.Drawing.Size(51, 18)
        Me.lblFrom.TabIndex = 37
        Me.lblFrom.Text = "From"
        '
        'cmdBack
        '
        Me.cmdBack.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.cmdBack.Font = New System.Drawing.Font("Muli", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdBack.Location = New System.Drawing.Point(126, 214)
        Me.cmdBack.Name = "cmdBack"
        Me.cmdBack.Size = New System.Drawing.Size(69, 23)
        Me.cmdBack.TabIndex = 32
        Me.cmdBack.Text = "Back"
        '
        'lblCounter
        '
        Me.lblCounter.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.lblCounter.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold)
        Me.lblCounter.Location = New System.Drawing.Point(263, 2)
        Me.lblCounter.Name = "lblCounter"
        Me.lblCounter.Size = New System.Drawing.Size(50, 20)
        Me.lblCounter.TabIndex = 0
        Me.lblCounter.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'frmNote
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.AutoScroll = True
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(320, 240)
        Me.ControlBox = False
        Me.Controls.Add(Me.lblCounter)
        Me.Controls.Add(Me.cmdBack)
        Me.Controls.Add(Me.txtMessage)
        Me.Controls.Add(Me.lblMessage)
        Me.Controls.Add(Me.lblFromValue)
        Me.Controls.Add(Me.lblSentDate)
        Me.Controls.Add(Me.lblSent)
        Me.Controls.Add(Me.lblFrom)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "frmNote"
        Me.Text = "Note"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents txtMessage As System.Windows.Forms.TextBox
    Friend WithEvents lblMessage As System.Windows.Forms.Label
    Friend WithEvents lblFromValue As System.Windows.Forms.Label
    Friend WithEvents lblSentDate As System.Windows.Forms.Label
    Friend WithEvents lblSent As System.Windows.Forms.Label
    Friend WithEvents lblFrom As System.Windows.Forms.Label
    Friend WithEvents cmdBack As System.Windows.Forms.Button
    Friend WithEvents lblCounter As System.Windows.Forms.Label
End Class
