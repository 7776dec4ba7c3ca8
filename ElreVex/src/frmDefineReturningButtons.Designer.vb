<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmDefineReturningButtons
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
        Me.txtCaption = New System.Windows.Forms.TextBox()
        Me.lblCaption = New System.Windows.Forms.Label()
        Me.lblError = New System.Windows.Forms.Label()
        Me.rbtnAmountOfTime = New System.Windows.Forms.RadioButton()
        Me.txtAmountOfTime = New System.Windows.Forms.TextBox()
        Me.cobUnitOfTime = New System.Windows.Forms.ComboBox()
        Me.rbtnAtHour = New System.Windows.Forms.RadioButton()
        Me.cobAtHour = New System.Windows.Forms.ComboBox()
        Me.rbtnUnknown = New System.Windows.Forms.RadioButton()
        Me.rbtnCustom = New System.Windows.Forms.RadioButton()
        Me.SuspendLayout()
        '
        'cmdCancel
        '
        Me.cmdCancel.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.cmdCancel.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.cmdCancel.Location = New System.Drawing.Point(189, 196)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(70, 25)
        Me.cmdCancel.TabIndex = 11
        Me.cmdCancel.Text = "&Cancel"
        '
        'cmdSave
        '
        Me.cmdSave.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.cmdSave.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.cmdSave.Location = New System.Drawing.Point(61, 196)
        Me.cmdSave.Name = "cmdSave"
        Me.cmdSave.Size = New System.Drawing.Size(70, 25)
        Me.cmdSave.TabIndex = 10
        Me.cmdSave.Text = "&Save"
        '
        'txtCaption
        '
        Me.txtCaption.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.txtCaption.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.txtCaption.Location = New System.Drawing.Point(132, 160)
        Me.txtCaption.MaxLength = 100
        Me.txtCaption.Name = "txtCaption"
        Me.txtCaption.Size = New System.Drawing.Size(171, 20)
        Me.txtCaption.TabIndex = 9
        '
        'lblCaption
        '
        Me.lblCaption.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.lblCaption.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.lblCaption.Location = New System.Drawing.Point(15, 163)
        Me.lblCaption.Name = "lblCaption"
        Me.lblCaption.Size = New System.Drawing.Size(100, 15)
        Me.lblCaption.TabIndex = 8
        Me.lblCaption.Text = "Caption:"
        '
        'lblError
        '
        Me.lblError.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.lblError.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.lblError.ForeColor = System.Drawing.Color.Red
        Me.lblError.Location = New System.Drawing.Point(9, 6)
        Me.lblError.Name = "lblError"
        Me.lblError.Size = New System.Drawing.Size(300, 35)
        Me.lblError.TabIndex = 0
        Me.lblError.Text = "Error message"
        Me.lblError.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'rbtnAmountOfTime
        '
        Me.rbtnAmountOfTime.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.rbtnAmountOfTime.AutoSize = True
        Me.rbtnAmountOfTime.Location = New System.Drawing.Point(15, 46)
        Me.rbtnAmountOfTime.Name = "rbtnAmountOfTime"
        Me.rbtnAmountOfTime.Size = New System.Drawing.Size(72, 17)
        Me.rbtnAmountOfTime.TabIndex = 1
        Me.rbtnAmountOfTime.Text = "Return in:"
        Me.rbtnAmountOfTime.UseVisualStyleBackColor = True
        '
        'txtAmountOfTime
        '
        Me.txtAmountOfTime.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.txtAmountOfTime.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.txtAmountOfTime.Location = New System.Drawing.Point(132, 45)
        Me.txtAmountOfTime.MaxLength = 4
        Me.txtAmountOfTime.Name = "txtAmountOfTime"
        Me.txtAmountOfTime.Size = New System.Drawing.Size(50, 20)
        Me.txtAmountOfTime.TabIndex = 2
        '
        'cobUnitOfTime
        '
        Me.cobUnitOfTime.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.cobUnitOfTime.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cobUnitOfTime.Items.AddRange(New Object() {"Minutes", "Hours", "Days"})
        Me.cobUnitOfTime.Location = New System.Drawing.Point(188, 45)
        Me.cobUnitOfTime.Name = "cobUnitOfTime"
        Me.cobUnitOfTime.Size = New System.Drawing.Size(115, 21)
        Me.cobUnitOfTime.TabIndex = 3
        '
        'rbtnAtHour
        '
        Me.rbtnAtHour.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.rbtnAtHour.AutoSize = True
        Me.rbtnAtHour.Location = New System.Drawing.Point(15, 76)
        Me.rbtnAtHour.Name = "rbtnAtHour"
        Me.rbtnAtHour.Size = New System.Drawing.Size(72, 17)
        Me.rbtnAtHour.TabIndex = 4
        Me.rbtnAtHour.Text = "Return at:"
        Me.rbtnAtHour.UseVisualStyleBackColor = True
        '
        'cobAtHour
        '
        Me.cobAtHour.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.cobAtHour.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cobAtHour.Location = New System.Drawing.Point(132, 75)
        Me.cobAtHour.Name = "cobAtHour"
        Me.cobAtHour.Size = New System.Drawing.Size(171, 21)
        Me.cobAtHour.TabIndex = 5
        '
        'rbtnUnknown
        '
        Me.rbtnUnknown.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.rbtnUnknown.AutoSize = True
        Me.rbtnUnknown.Location = New System.Drawing.Point(15, 106)
        Me.rbtnUnknown.Name = "rbtnUnknown"
        Me.rbtnUnknown.Size = New System.Drawing.Size(140, 17)
        Me.rbtnUnknown.TabIndex = 6
        Me.rbtnUnknown.Text = "Unknown returning time"
        Me.rbtnUnknown.UseVisualStyleBackColor = True
        '
        'rbtnCustom
        '
        Me.rbtnCustom.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.rbtnCustom.AutoSize = True
        Me.rbtnCustom.Location = New System.Drawing.Point(15, 130)
        Me.rbtnCustom.Name = "rbtnCustom"
        Me.rbtnCustom.Size = New System.Drawing.Size(180, 17)
        Me.rbtnCustom.TabIndex = 7
        Me.rbtnCustom.Text = "Let the user choose the time"
        Me.rbtnCustom.UseVisualStyleBackColor = True
        '
        'frmDefineReturningButtons
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.AutoScroll = True
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(320, 240)
        Me.ControlBox = False
        Me.Controls.Add(Me.rbtnCustom)
        Me.Controls.Add(Me.rbtnUnknown)
        Me.Controls.Add(Me.cobAtHour)
        Me.Controls.Add(Me.rbtnAtHour)
        Me.Controls.Add(Me.cobUnitOfTime)
        Me.Controls.Add(Me.txtAmountOfTime)
        Me.Controls.Add(Me.rbtnAmountOfTime)
        Me.Controls.Add(Me.lblError)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.cmdSave)
        Me.Controls.Add(Me.txtCaption)
        Me.Controls.Add(Me.lblCaption)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "frmDefineReturningButtons"
        Me.Text = "Define Returning Button"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents cmdCancel As System.Windows.Forms.Button
    Friend WithEvents cmdSave As System.Windows.Forms.Button
    Friend WithEvents txtCaption As System.Windows.Forms.TextBox
    Friend WithEvents lblCaption As System.Windows.Forms.Label
    Friend WithEvents lblError As System.Windows.Forms.Label
    Friend WithEvents rbtnAmountOfTime As System.Windows.Forms.RadioButton
    Friend WithEvents txtAmountOfTime As System.Windows.Forms.TextBox
    Friend WithEvents cobUnitOfTime As System.Windows.Forms.ComboBox
    Friend WithEvents rbtnAtHour As System.Windows.Forms.RadioButton
    Friend WithEvents cobAtHour As System.Windows.Forms.ComboBox
    Friend WithEvents rbtnUnknown As System.Windows.Forms.RadioButton
    Friend WithEvents rbtnCustom As System.Windows.Forms.RadioButton
End Class
