<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmResourceStatus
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
        Me.cmdAvailable = New System.Windows.Forms.Button()
        Me.cmdCancel = New System.Windows.Forms.Button()
        Me.lblCounter = New System.Windows.Forms.Label()
        Me.lblSummary = New System.Windows.Forms.Label()
        Me.cmdInUse = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'cmdAvailable
        '
        Me.cmdAvailable.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.cmdAvailable.Font = New System.Drawing.Font("Muli", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdAvailable.Location = New System.Drawing.Point(53, 131)
        Me.cmdAvailable.Name = "cmdAvailable"
        Me.cmdAvailable.Size = New System.Drawing.Size(104, 25)
        Me.cmdAvailable.TabIndex = 2
        Me.cmdAvailable.Text = "Available"
        '
        'cmdCancel
        '
        Me.cmdCancel.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.cmdCancel.Font = New System.Drawing.Font("Muli", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdCancel.Location = New System.Drawing.Point(241, 207)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(69, 25)
        Me.cmdCancel.TabIndex = 4
        Me.cmdCancel.Text = "Cancel"
        '
        'lblCounter
        '
        Me.lblCounter.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.lblCounter.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold)
        Me.lblCounter.Location = New System.Drawing.Point(260, 2)
        Me.lblCounter.Name = "lblCounter"
        Me.lblCounter.Size = New System.Drawing.Size(50, 20)
        Me.lblCounter.TabIndex = 0
        Me.lblCounter.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'lblSummary
        '
        Me.lblSummary.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.lblSummary.Font = New System.Drawing.Font("Muli", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSummary.Location = New System.Drawing.Point(53, 28)
        Me.lblSummary.Name = "lblSummary"
        Me.lblSummary.Size = New System.Drawing.Size(214, 94)
        Me.lblSummary.TabIndex = 1
        Me.lblSummary.Text = "Resource"
        Me.lblSummary.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'cmdInUse
        '
        Me.cmdInUse.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.cmdInUse.Font = New System.Drawing.Font("Muli", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdInUse.Location = New System.Drawing.Point(163, 131)
        Me.cmdInUse.Name = "cmdInUse"
        Me.cmdInUse.Size = New System.Drawing.Size(104, 25)
        Me.cmdInUse.TabIndex = 3
        Me.cmdInUse.Text = "In Use"
        '
        'frmResourceStatus
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.AutoScroll = True
        Me.BackColor = System.Drawing.Color.White
        Me.BackgroundImageType = GlobalMessages.Backgrounds.MeetingRoomDisplay
        Me.ClientSize = New System.Drawing.Size(320, 240)
        Me.ControlBox = False
        Me.Controls.Add(Me.cmdInUse)
        Me.Controls.Add(Me.lblSummary)
        Me.Controls.Add(Me.lblCounter)
        Me.Controls.Add(Me.cmdAvailable)
        Me.Controls.Add(Me.cmdCancel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "frmResourceStatus"
        Me.Text = "Resource Status"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents cmdAvailable As System.Windows.Forms.Button
    Friend WithEvents cmdCancel As System.Windows.Forms.Button
    Friend WithEvents lblCounter As System.Windows.Forms.Label
    Friend WithEvents lblSummary As System.Windows.Forms.Label
    Friend WithEvents cmdInUse As System.Windows.Forms.Button

End Class
