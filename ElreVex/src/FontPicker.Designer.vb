<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FontPicker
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
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.lblError = New System.Windows.Forms.Label()
        Me.cmdCancel = New System.Windows.Forms.Button()
        Me.cmdSave = New System.Windows.Forms.Button()
        Me.lblFontFamily = New System.Windows.Forms.Label()
        Me.lstFontFamily = New System.Windows.Forms.ListView()
        Me.txtFontFamily = New System.Windows.Forms.TextBox()
        Me.txtFontStyle = New System.Windows.Forms.TextBox()
        Me.lstFontStyle = New System.Windows.Forms.ListView()
        Me.lblFontStyle = New System.Windows.Forms.Label()
        Me.txtFontSize = New System.Windows.Forms.TextBox()
        Me.lstFontSize = New System.Windows.Forms.ListView()
        Me.lblFontSize = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'lblError
        '
        Me.lblError.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.lblError.ForeColor = System.Drawing.Color.Red
        Me.lblError.Location = New System.Drawing.Point(10, 4)
        Me.lblError.Name = "lblError"
        Me.lblError.Size = New System.Drawing.Size(300, 20)
        Me.lblError.TabIndex = 0
        Me.lblError.Text = "Error message"
        Me.lblError.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'cmdCancel
        '
        Me.cmdCancel.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.cmdCancel.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(28, Byte), Integer), CType(CType(23, Byte), Integer))
        Me.cmdCancel.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.cmdCancel.FlatAppearance.BorderSize = 0
        Me.cmdCancel.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdCancel.Font = New System.Drawing.Font("Muli", 8.0!)
        Me.cmdCancel.ForeColor = System.Drawing.Color.White
        Me.cmdCancel.Location = New System.Drawing.Point(187, 212)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(70, 25)
        Me.cmdCancel.TabIndex = 20
        Me.cmdCancel.Text = "&Cancel"
        '
        'cmdSave
        '
        Me.cmdSave.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.cmdSave.BackColor = System.Drawing.Color.FromArgb(CType(CType(119, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(35, Byte), Integer))
        Me.cmdSave.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.cmdSave.FlatAppearance.BorderSize = 0
        Me.cmdSave.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdSave.Font = New System.Drawing.Font("Muli", 8.0!)
        Me.cmdSave.ForeColor = System.Drawing.Color.White
        Me.cmdSave.Location = New System.Drawing.Point(59, 212)
        Me.cmdSave.Name = "cmdSave"
        Me.cmdSave.Size = New System.Drawing.Size(70, 25)
        Me.cmdSave.TabIndex = 19
        Me.cmdSave.Text = "&Save"
        '
        'lblFontFamily
        '
        Me.lblFontFamily.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.lblFontFamily.Location = New System.Drawing.Point(15, 24)
        Me.lblFontFamily.Name = "lblFontFamily"
        Me.lblFontFamily.Size = New System.Drawing.Size(126, 20)
        Me.lblFontFamily.TabIndex = 3
        Me.lblFontFamily.Text = "Font Family:"
        '
        'lstFontFamily
        '
        Me.lstFontFamily.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.lstFontFamily.HideSelection = False
        Me.lstFontFamily.Location = New System.Drawing.Point(15, 71)
        Me.lstFontFamily.MultiSelect = False
        Me.lstFontFamily.Name = "lstFontFamily"
        Me.lstFontFamily.OwnerDraw = True
        Me.lstFontFamily.Size = New System.Drawing.Size(126, 124)
        Me.lstFontFamily.TabIndex = 11
        Me.lstFontFamily.UseCompatibleStateImageBehavior = False
        '
        'txtFontFamily
        '
        Me.txtFontFamily.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.txtFontFamily.Location = New System.Drawing.Point(15, 47)
        Me.txtFontFamily.Name = "txtFontFamily"
        Me.txtFontFamily.Size = New System.Drawing.Size(126, 20)
        Me.txtFontFamily.TabIndex = 10
        '
        'txtFontStyle
        '
        Me.txtFontStyle.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.txtFontStyle.Location = New System.Drawing.Point(147, 47)
        Me.txtFontStyle.Name = "txtFontStyle"
        Me.txtFontStyle.Size = New System.Drawing.Size(92, 20)
        Me.txtFontStyle.TabIndex = 12
        '
        'lstFontStyle
        '
        Me.lstFontStyle.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.lstFontStyle.HideSelection = False
        Me.lstFontStyle.Location = New System.Drawing.Point(147, 71)
        Me.lstFontStyle.Name = "lstFontStyle"
        Me.lstFontStyle.OwnerDraw = True
        Me.lstFontStyle.Size = New System.Drawing.Size(92, 124)
        Me.lstFontStyle.TabIndex = 13
        Me.lstFontStyle.UseCompatibleStateImageBehavior = False
        '
        'lblFontStyle
        '
        Me.lblFontStyle.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.lblFontStyle.Location = New System.Drawing.Point(147, 24)
        Me.lblFontStyle.Name = "lblFontStyle"
        Me.lblFontStyle.Size = New System.Drawing.Size(92, 20)
        Me.lblFontStyle.TabIndex = 21
        Me.lblFontStyle.Text = "Font Style:"
        '
        'txtFontSize
        '
        Me.txtFontSize.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.txtFontSize.Location = New System.Drawing.Point(245, 47)
        Me.txtFontSize.Name = "txtFontSize"
        Me.txtFontSize.Size = New System.Drawing.Size(63, 20)
        Me.txtFontSize.TabIndex = 15
        '
        'lstFontSize
        '
        Me.lstFontSize.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.lstFontSize.HideSelection = False
        Me.lstFontSize.Location = New System.Drawing.Point(245, 71)
        Me.lstFontSize.MultiSelect = False
        Me.lstFontSize.Name = "lstFontSize"
        Me.lstFontSize.OwnerDraw = True
        Me.lstFontSize.Size = New System.Drawing.Size(63, 124)
        Me.lstFontSize.TabIndex = 16
        Me.lstFontSize.UseCompatibleStateImageBehavior = False
        '
        'lblFontSize
        '
        Me.lblFontSize.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.lblFontSize.Location = New System.Drawing.Point(245, 24)
        Me.lblFontSize.Name = "lblFontSize"
        Me.lblFontSize.Size = New System.Drawing.Size(66, 20)
        Me.lblFontSize.TabIndex = 24
        Me.lblFontSize.Text = "Font Size:"
        '
        'FontPicker
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(320, 240)
        Me.ControlBox = False
        Me.Controls.Add(Me.txtFontSize)
        Me.Controls.Add(Me.lstFontSize)
        Me.Controls.Add(Me.lblFontSize)
        Me.Controls.Add(Me.txtFontStyle)
        Me.Controls.Add(Me.lstFontStyle)
        Me.Controls.Add(Me.lblFontStyle)
        Me.Controls.Add(Me.txtFontFamily)
        Me.Controls.Add(Me.lstFontFamily)
        Me.Controls.Add(Me.lblError)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.cmdSave)
        Me.Controls.Add(Me.lblFontFamily)
        Me.Font = New System.Drawing.Font("Muli", 8.0!)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "FontPicker"
        Me.Text = "Font Picker"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblError As Label
    Friend WithEvents cmdCancel As Button
    Friend WithEvents cmdSave As Button
    Friend WithEvents lblFontFamily As Label
    Friend WithEvents lstFontFamily As ListView
    Friend WithEvents txtFontFamily As TextBox
    Friend WithEvents txtFontStyle As TextBox
    Friend WithEvents lstFontStyle As ListView
    Friend WithEvents lblFontStyle As Label
    Friend WithEvents txtFontSize As TextBox
    Friend WithEvents lstFontSize As ListView
    Friend WithEvents lblFontSize As Label
End Class
