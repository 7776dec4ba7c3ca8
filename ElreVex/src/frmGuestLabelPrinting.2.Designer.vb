<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmGuestLabelPrinting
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

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.cmdPrint = New System.Windows.Forms.Button
        Me.cmdClose = New System.Windows.Forms.Button
        Me.lblWelcome = New System.Windows.Forms.Label
        Me.PictureBoxTemplate = New System.Windows.Forms.PictureBox
        Me.cmbPrinter = New System.Windows.Forms.ComboBox
        Me.lblPrinter = New System.Windows.Forms.Label
        Me.lblError = New System.Windows.Forms.Label
        CType(Me.PictureBoxTemplate, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'timer
        '
        Me.timer.Enabled = True
        '
        'cmdPrint
        '
        Me.cmdPrint.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.cmdPrint.Location = New System.Drawing.Point(76, 232)
        Me.cmdPrint.Name = "cmdPrint"
        Me.cmdPrint.Size = New System.Drawing.Size(70, 22)
        Me.cmdPrint.TabIndex = 4
        Me.cmdPrint.Text = "&Print"
        '
        'cmdClose
        '
        Me.cmdClose.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.cmdClose.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdClose.Location = New System.Drawing.Point(174, 232)
        Me.cmdClose.Name = "cmdClose"
        Me.cmdClose.Size = New System.Drawing.Size(70, 22)
        Me.cmdClose.TabIndex = 5
        Me.cmdClose.Text = "&Done"
        '
        'lblWelcome
        '
        Me.lblWelcome.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.lblWelcome.Location = New System.Drawing.Point(30, 9)
        Me.lblWelcome.Name = "lblWelcome"
        Me.lblWelcome.Size = New System.Drawing.Size(260, 28)
        Me.lblWelcome.TabIndex = 0
        Me.lblWelcome.Text = "Label Printing"
        Me.lblWelcome.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'PictureBoxTemplate
        '
        Me.PictureBoxTemplate.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.PictureBoxTemplate.BackColor = System.Drawing.SystemColors.AppWorkspace
        Me.PictureBoxTemplate.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PictureBoxTemplate.Location = New System.Drawing.Point(30, 67)
        Me.PictureBoxTemplate.Name = "PictureBoxTemplate"
        Me.PictureBoxTemplate.Size = New System.Drawing.Size(260, 159)
        Me.PictureBoxTemplate.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.PictureBoxTemplate.TabIndex = 13
        Me.PictureBoxTemplate.TabStop = False
        '
        'cmbPrinter
        '
        Me.cmbPrinter.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.cmbPrinter.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbPrinter.FormattingEnabled = True
        Me.cmbPrinter.Location = New System.Drawing.Point(113, 40)
        Me.cmbPrinter.Name = "cmbPrinter"
        Me.cmbPrinter.Size = New System.Drawing.Size(177, 21)
        Me.cmbPrinter.TabIndex = 2
        '
        'lblPrinter
        '
        Me.lblPrinter.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.lblPrinter.Location = New System.Drawing.Point(30, 43)
        Me.lblPrinter.Name = "lblPrinter"
        Me.lblPrinter.Size = New System.Drawing.Size(77, 13)
        Me.lblPrinter.TabIndex = 1
        Me.lblPrinter.Text = "Printer:"
        Me.lblPrinter.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblError
        '
        Me.lblError.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.lblError.ForeColor = System.Drawing.Color.Red
        Me.lblError.Location = New System.Drawing.Point(10, -25)
        Me.lblError.Name = "lblError"
        Me.lblError.Size = New System.Drawing.Size(300, 25)
        Me.lblError.TabIndex = 3
        Me.lblError.Text = "Error"
        Me.lblError.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.lblError.Visible = False
        '
        'frmGuestLabelPrinting
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.Color.White
        Me.BackgroundImageType = ElreVex.GlobalMessages.Backgrounds.GuestLabeling
        Me.ClientSize = New System.Drawing.Size(320, 240)
        Me.Controls.Add(Me.lblError)
        Me.Controls.Add(Me.PictureBoxTemplate)
        Me.Controls.Add(Me.cmbPrinter)
        Me.Controls.Add(Me.lblPrinter)
        Me.Controls.Add(Me.cmdPrint)
        Me.Controls.Add(Me.cmdClose)
        Me.Controls.Add(Me.lblWelcome)
        Me.ForeColor = System.Drawing.Color.Black
        Me.Name = "frmGuestLabelPrinting"
        Me.Text = "Label Printing"
        Me.Controls.SetChildIndex(Me.lblWelcome, 0)
        Me.Controls.SetChildIndex(Me.cmdClose, 0)
        Me.Controls.SetChildIndex(Me.cmdPrint, 0)
        Me.Controls.SetChildIndex(Me.lblPrinter, 0)
        Me.Controls.SetChildIndex(Me.cmbPrinter, 0)
        Me.Controls.SetChildIndex(Me.PictureBoxTemplate, 0)
        Me.Controls.SetChildIndex(Me.lblError, 0)
        CType(Me.PictureBoxTemplate, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
