<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAddEditGuestQuestionOption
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
        Me.cmdCancel = New System.Windows.Forms.Button()
        Me.cmdSave = New System.Windows.Forms.Button()
        Me.txtOptionName = New System.Windows.Forms.TextBox()
        Me.lblOptionName = New System.Windows.Forms.Label()
        Me.lblCustomColumnOption = New System.Windows.Forms.Label()
        Me.lblError = New System.Windows.Forms.Label()
        Me.txtDescription = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtLocalizedName = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.cmbLocaleList = New System.Windows.Forms.ComboBox()
        Me.SuspendLayout()
        '
        'cmdCancel
        '
        Me.cmdCancel.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.cmdCancel.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(28, Byte), Integer), CType(CType(23, Byte), Integer))
        Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdCancel.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.cmdCancel.FlatAppearance.BorderSize = 0
        Me.cmdCancel.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdCancel.Font = New System.Drawing.Font("Muli", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdCancel.ForeColor = System.Drawing.Color.White
        Me.cmdCancel.Location = New System.Drawing.Point(190, 203)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(70, 25)
        Me.cmdCancel.TabIndex = 6
        Me.cmdCancel.Text = "Cancel"
        Me.cmdCancel.UseMnemonic = False
        Me.cmdCancel.UseVisualStyleBackColor = False
        '
        'cmdSave
        '
        Me.cmdSave.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.cmdSave.BackColor = System.Drawing.Color.FromArgb(CType(CType(119, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(35, Byte), Integer))
        Me.cmdSave.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.cmdSave.FlatAppearance.BorderSize = 0
        Me.cmdSave.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdSave.Font = New System.Drawing.Font("Muli", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdSave.ForeColor = System.Drawing.Color.White
        Me.cmdSave.Location = New System.Drawing.Point(62, 203)
        Me.cmdSave.Name = "cmdSave"
        Me.cmdSave.Size = New System.Drawing.Size(70, 25)
        Me.cmdSave.TabIndex = 5
        Me.cmdSave.Text = "Save"
        Me.cmdSave.UseMnemonic = False
        Me.cmdSave.UseVisualStyleBackColor = False
        '
        'txtOptionName
        '
        Me.txtOptionName.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.txtOptionName.Font = New System.Drawing.Font("Muli", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtOptionName.Location = New System.Drawing.Point(104, 45)
        Me.txtOptionName.MaxLength = 100
        Me.txtOptionName.Name = "txtOptionName"
        Me.txtOptionName.Size = New System.Drawing.Size(170, 24)
        Me.txtOptionName.TabIndex = 0
        '
        'lblOptionName
        '
        Me.lblOptionName.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.lblOptionName.Font = New System.Drawing.Font("Muli", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblOptionName.Location = New System.Drawing.Point(16, 45)
        Me.lblOptionName.Name = "lblOptionName"
        Me.lblOptionName.Size = New System.Drawing.Size(93, 20)
        Me.lblOptionName.TabIndex = 8
        Me.lblOptionName.Text = "Option Name"
        '
        'lblCustomColumnOption
        '
        Me.lblCustomColumnOption.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.lblCustomColumnOption.Font = New System.Drawing.Font("Muli", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCustomColumnOption.Location = New System.Drawing.Point(16, 72)
        Me.lblCustomColumnOption.Name = "lblCustomColumnOption"
        Me.lblCustomColumnOption.Size = New System.Drawing.Size(80, 20)
        Me.lblCustomColumnOption.TabIndex = 7
        Me.lblCustomColumnOption.Text = "Description"
        '
        'lblError
        '
        Me.lblError.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.lblError.Font = New System.Drawing.Font("Muli", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblError.ForeColor = System.Drawing.Color.Red
        Me.lblError.Location = New System.Drawing.Point(9, 6)
        Me.lblError.Name = "lblError"
        Me.lblError.Size = New System.Drawing.Size(300, 35)
        Me.lblError.TabIndex = 0
        Me.lblError.Text = "Error message"
        Me.lblError.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'txtDescription
        '
        Me.txtDescription.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.txtDescription.Font = New System.Drawing.Font("Muli", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDescription.Location = New System.Drawing.Point(104, 69)
        Me.txtDescription.MaxLength = 100
        Me.txtDescription.Name = "txtDescription"
        Me.txtDescription.Size = New System.Drawing.Size(170, 24)
        Me.txtDescription.TabIndex = 4
        '
        'Label1
        '
        Me.Label1.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Label1.Font = New System.Drawing.Font("Muli", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(16, 97)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(80, 20)
        Me.Label1.TabIndex = 9
        Me.Label1.Text = "Translation"
        '
        'txtLocalizedName
        '
        Me.txtLocalizedName.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.txtLocalizedName.Enabled = False
        Me.txtLocalizedName.Font = New System.Drawing.Font("Muli", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtLocalizedName.Location = New System.Drawing.Point(104, 94)
        Me.txtLocalizedName.MaxLength = 100
        Me.txtLocalizedName.Name = "txtLocalizedName"
        Me.txtLocalizedName.Size = New System.Drawing.Size(170, 24)
        Me.txtLocalizedName.TabIndex = 10
        '
        'Label2
        '
        Me.Label2.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Label2.Font = New System.Drawing.Font("Muli", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(16, 122)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(80, 20)
        Me.Label2.TabIndex = 11
        Me.Label2.Text = "Localization"
        '
        'cmbLocaleList
        '
        Me.cmbLocaleList.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.cmbLocaleList.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbLocaleList.Font = New System.Drawing.Font("Muli", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbLocaleList.FormattingEnabled = True
        Me.cmbLocaleList.Location = New System.Drawing.Point(104, 119)
        Me.cmbLocaleList.Name = "cmbLocaleList"
        Me.cmbLocaleList.Size = New System.Drawing.Size(170, 24)
        Me.cmbLocaleList.TabIndex = 12
        '
        'frmAddEditGuestQuestionOption
        '
        Me.AcceptButton = Me.cmdSave
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.AutoScroll = True
        Me.BackColor = System.Drawing.Color.White
        Me.CancelButton = Me.cmdCancel
        Me.ClientSize = New System.Drawing.Size(320, 240)
        Me.ControlBox = False
        Me.Controls.Add(Me.cmbLocaleList)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.txtLocalizedName)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.txtDescription)
        Me.Controls.Add(Me.lblError)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.cmdSave)
        Me.Controls.Add(Me.txtOptionName)
        Me.Controls.Add(Me.lblCustomColumnOption)
        Me.Controls.Add(Me.lblOptionName)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "frmAddEditGuestQuestionOption"
        Me.Text = "Define Question Option"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents cmdCancel As Button
    Friend WithEvents cmdSave As Button
    Friend WithEvents txtOptionName As TextBox
    Friend WithEvents lblOptionName As Label
    Friend WithEvents lblCustomColumnOption As Label
    Friend WithEvents lblError As Label
    Friend WithEvents txtDescription As TextBox
    Friend WithEvents Label1 As Label
    Friend WithEvents txtLocalizedName As TextBox
    Friend WithEvents Label2 As Label
    Friend WithEvents cmbLocaleList As ComboBox
End Class
