<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class YesNoToggle
    Inherits System.Windows.Forms.UserControl

    Public Sub New()
        'This call is required by the Windows Form Designer.
        InitializeComponent()
    End Sub

    'UserControl overrides dispose to clean up the component list.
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
        Me.lblYes = New System.Windows.Forms.Label
        Me.lblNo = New System.Windows.Forms.Label
        Me.lblText = New System.Windows.Forms.Label
        Me.SuspendLayout()
        '
        'lblYes
        '
        Me.lblYes.BackColor = System.Drawing.Color.FromArgb(CType(CType(228, Byte), Integer), CType(CType(228, Byte), Integer), CType(CType(228, Byte), Integer))
        Me.lblYes.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblYes.Font = New System.Drawing.Font("Muli", 13.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblYes.ForeColor = System.Drawing.Color.White
        Me.lblYes.Location = New System.Drawing.Point(0, 0)
        Me.lblYes.Margin = New System.Windows.Forms.Padding(0)
        Me.lblYes.Name = "lblYes"
        Me.lblYes.Padding = New System.Windows.Forms.Padding(1)
        Me.lblYes.Size = New System.Drawing.Size(20, 12)
        Me.lblYes.TabIndex = 0
        Me.lblYes.Text = "YES"
        Me.lblYes.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblNo
        '
        Me.lblNo.BackColor = System.Drawing.Color.FromArgb(CType(CType(21, Byte), Integer), CType(CType(154, Byte), Integer), CType(CType(237, Byte), Integer))
        Me.lblNo.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblNo.Font = New System.Drawing.Font("Muli", 13.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNo.ForeColor = System.Drawing.Color.White
        Me.lblNo.Location = New System.Drawing.Point(20, 0)
        Me.lblNo.Margin = New System.Windows.Forms.Padding(0)
        Me.lblNo.Name = "lblNo"
        Me.lblNo.Size = New System.Drawing.Size(20, 12)
        Me.lblNo.TabIndex = 2
        Me.lblNo.Text = "NO"
        Me.lblNo.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblText
        '
        Me.lblText.AutoSize = True
        Me.lblText.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblText.Location = New System.Drawing.Point(40, 2)
        Me.lblText.Margin = New System.Windows.Forms.Padding(10, 4, 0, 0)
        Me.lblText.Name = "lblText"
        Me.lblText.Size = New System.Drawing.Size(28, 13)
        Me.lblText.TabIndex = 3
        Me.lblText.Text = "Text"
        Me.lblText.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        '
        'YesNoToggle
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        Me.AutoSize = True
        Me.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Controls.Add(Me.lblText)
        Me.Controls.Add(Me.lblNo)
        Me.Controls.Add(Me.lblYes)
        Me.Margin = New System.Windows.Forms.Padding(0)
        Me.MaximumSize = New System.Drawing.Size(225, 24)
        Me.MinimumSize = New System.Drawing.Size(96, 12)
        Me.Name = "YesNoToggle"
        Me.Size = New System.Drawing.Size(96, 15)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Private WithEvents lblNo As System.Windows.Forms.Label
    Private WithEvents lblYes As System.Windows.Forms.Label
    Private WithEvents lblText As System.Windows.Forms.Label
End Class
