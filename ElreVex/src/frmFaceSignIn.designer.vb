<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmFaceSignIn
    Inherits frmGuestBase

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
        Me.PanelFaceSignIn = New System.Windows.Forms.Panel
        Me.cmdBack = New System.Windows.Forms.Button
        Me.cmdNext = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'PanelFaceSignIn
        '
        Me.PanelFaceSignIn.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PanelFaceSignIn.BackColor = System.Drawing.Color.Transparent
        Me.PanelFaceSignIn.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.PanelFaceSignIn.Location = New System.Drawing.Point(12, 12)
        Me.PanelFaceSignIn.Name = "PanelFaceSignIn"
        Me.PanelFaceSignIn.Size = New System.Drawing.Size(300, 160)
        Me.PanelFaceSignIn.TabIndex = 3
        '
        'cmdBack
        '
        Me.cmdBack.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.cmdBack.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdBack.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdBack.Location = New System.Drawing.Point(10, 235)
        Me.cmdBack.Name = "cmdBack"
        Me.cmdBack.Size = New System.Drawing.Size(70, 22)
        Me.cmdBack.TabIndex = 13
        Me.cmdBack.Text = "&Back"
        '
        'cmdNext
        '
        Me.cmdNext.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.cmdNext.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdNext.Location = New System.Drawing.Point(240, 235)
        Me.cmdNext.Name = "cmdNext"
        Me.cmdNext.Size = New System.Drawing.Size(70, 22)
        Me.cmdNext.TabIndex = 14
        Me.cmdNext.Text = "&Next"
        '
        'frmFaceSignIn
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.AutoScroll = False
        Me.BackColor = System.Drawing.Color.White
        Me.BackgroundImageType = GlobalMessages.Backgrounds.GuestQuestion
        Me.ClientSize = New System.Drawing.Size(320, 240)
        Me.Controls.Add(Me.cmdBack)
        Me.Controls.Add(Me.cmdNext)
        Me.Controls.Add(Me.PanelFaceSignIn)
        Me.ForeColor = System.Drawing.Color.Black
        Me.Name = "frmFaceSignIn"
        Me.Text = "Face Sign In"
        Me.Controls.SetChildIndex(Me.PanelFaceSignIn, 0)
        Me.Controls.SetChildIndex(Me.cmdNext, 0)
        Me.Controls.SetChildIndex(Me.cmdBack, 0)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents PanelFaceSignIn As System.Windows.Forms.Panel
    Friend WithEvents cmdBack As System.Windows.Forms.Button
    Friend WithEvents cmdNext As System.Windows.Forms.Button
End Class
