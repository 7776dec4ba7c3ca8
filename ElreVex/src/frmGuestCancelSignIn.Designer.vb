<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmGuestCancelSignIn
    Inherits ElreVex.frmGuestBase

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.lblPleaseSeeFrontDesk = New System.Windows.Forms.Label()
        Me.btnCancelSignIn = New System.Windows.Forms.Button()
        Me.btnBack = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'lblPleaseSeeFrontDesk
        '
        Me.lblPleaseSeeFrontDesk.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.lblPleaseSeeFrontDesk.AutoSize = True
        Me.lblPleaseSeeFrontDesk.Location = New System.Drawing.Point(102, 71)
        Me.lblPleaseSeeFrontDesk.Name = "lblPleaseSeeFrontDesk"
        Me.lblPleaseSeeFrontDesk.Size = New System.Drawing.Size(0, 18)
        Me.lblPleaseSeeFrontDesk.TabIndex = 0
        Me.lblPleaseSeeFrontDesk.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'btnCancelSignIn
        '
        Me.btnCancelSignIn.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.btnCancelSignIn.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.btnCancelSignIn.Font = New System.Drawing.Font("Muli", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnCancelSignIn.Location = New System.Drawing.Point(240, 235)
        Me.btnCancelSignIn.Name = "btnCancelSignIn"
        Me.btnCancelSignIn.Size = New System.Drawing.Size(70, 22)
        Me.btnCancelSignIn.TabIndex = 2
        Me.btnCancelSignIn.Text = "&OK"
        Me.btnCancelSignIn.UseVisualStyleBackColor = False
        '
        'btnBack
        '
        Me.btnBack.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.btnBack.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnBack.Font = New System.Drawing.Font("Muli", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnBack.Location = New System.Drawing.Point(10, 235)
        Me.btnBack.Name = "btnBack"
        Me.btnBack.Size = New System.Drawing.Size(70, 22)
        Me.btnBack.TabIndex = 1
        Me.btnBack.Text = "&Back"
        Me.btnBack.UseVisualStyleBackColor = False
        '
        'frmGuestCancelSignIn
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 18.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackgroundImageType = ElreVex.GlobalMessages.Backgrounds.GuestQuestion
        Me.ClientSize = New System.Drawing.Size(320, 240)
        Me.Controls.Add(Me.lblPleaseSeeFrontDesk)
        Me.Controls.Add(Me.btnBack)
        Me.Controls.Add(Me.btnCancelSignIn)
        Me.ForeColor = System.Drawing.Color.Black
        Me.Name = "frmGuestCancelSignIn"
        Me.Text = "frmGuestCancelSignIn"
        Me.Controls.SetChildIndex(Me.btnCancelSignIn, 0)
        Me.Controls.SetChildIndex(Me.btnBack, 0)
        Me.Controls.SetChildIndex(Me.lblPleaseSeeFrontDesk, 0)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblPleaseSeeFrontDesk As System.Windows.Forms.Label
    Friend WithEvents btnCancelSignIn As System.Windows.Forms.Button
    Friend WithEvents btnBack As System.Windows.Forms.Button
End Class
