<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAddEditGuestQuestionLocalization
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

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.btnSave = New System.Windows.Forms.Button()
        Me.txtQuestionText = New System.Windows.Forms.TextBox()
        Me.lblOptionName = New System.Windows.Forms.Label()
        Me.lblCustomColumnOption = New System.Windows.Forms.Label()
        Me.lblError = New System.Windows.Forms.Label()
        Me.bwLoadCustomColumnOptions = New System.ComponentModel.BackgroundWorker()
        Me.txtOptionCaption = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtLocalizedQuestion = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.cmbLocaleList = New System.Windows.Forms.ComboBox()
        Me.txtLocalizedCaption = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.btnSaveAndContinue = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.btnCancel.Location = New System.Drawing.Point(214, 172)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(70, 25)
        Me.btnCancel.TabIndex = 6
        Me.btnCancel.Text = "&Cancel"
        '
        'btnSave
        '
        Me.btnSave.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.btnSave.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.btnSave.Location = New System.Drawing.Point(42, 172)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(82, 25)
        Me.btnSave.TabIndex = 5
        Me.btnSave.Text = "&Save && Close"
        '
        'txtQuestionText
        '
        Me.txtQuestionText.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.txtQuestionText.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.txtQuestionText.Location = New System.Drawing.Point(136, 43)
        Me.txtQuestionText.MaxLength = 100
        Me.txtQuestionText.Name = "txtQuestionText"
        Me.txtQuestionText.Size = New System.Drawing.Size(170, 20)
        Me.txtQuestionText.TabIndex = 0
        '
        'lblOptionName
        '
        Me.lblOptionName.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.lblOptionName.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.lblOptionName.Location = New System.Drawing.Point(9, 43)
        Me.lblOptionName.Name = "lblOptionName"
        Me.lblOptionName.Size = New System.Drawing.Size(93, 20)
        Me.lblOptionName.TabIndex = 8
        Me.lblOptionName.Text = "Question:"
        '
        'lblCustomColumnOption
        '
        Me.lblCustomColumnOption.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.lblCustomColumnOption.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.lblCustomColumnOption.Location = New System.Drawing.Point(9, 68)
        Me.lblCustomColumnOption.Name = "lblCustomColumnOption"
        Me.lblCustomColumnOption.Size = New System.Drawing.Size(93, 20)
        Me.lblCustomColumnOption.TabIndex = 7
        Me.lblCustomColumnOption.Text = "Option Caption:"
        '
        'lblError
        '
        Me.lblError.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.lblError.ForeColor = System.Drawing.Color.Red
        Me.lblError.Location = New System.Drawing.Point(9, 6)
        Me.lblError.Name = "lblError"
        Me.lblError.Size = New System.Drawing.Size(300, 35)
        Me.lblError.TabIndex = 0
        Me.lblError.Text = "Error message"
        Me.lblError.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'bwLoadCustomColumnOptions
        '
        Me.bwLoadCustomColumnOptions.WorkerReportsProgress = True
        Me.bwLoadCustomColumnOptions.WorkerSupportsCancellation = True
        '
        'txtOptionCaption
        '
        Me.txtOptionCaption.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.txtOptionCaption.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.txtOptionCaption.Location = New System.Drawing.Point(136, 68)
        Me.txtOptionCaption.MaxLength = 100
        Me.txtOptionCaption.Name = "txtOptionCaption"
        Me.txtOptionCaption.Size = New System.Drawing.Size(170, 20)
        Me.txtOptionCaption.TabIndex = 4
        '
        'Label1
        '
        Me.Label1.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.Label1.Location = New System.Drawing.Point(9, 93)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(121, 20)
        Me.Label1.TabIndex = 9
        Me.Label1.Text = "Question Translation:"
        '
        'txtLocalizedQuestion
        '
        Me.txtLocalizedQuestion.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.txtLocalizedQuestion.Enabled = False
        Me.txtLocalizedQuestion.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.txtLocalizedQuestion.Location = New System.Drawing.Point(136, 93)
        Me.txtLocalizedQuestion.MaxLength = 100
        Me.txtLocalizedQuestion.Name = "txtLocalizedQuestion"
        Me.txtLocalizedQuestion.Size = New System.Drawing.Size(170, 20)
        Me.txtLocalizedQuestion.TabIndex = 10
        '
        'Label2
        '
        Me.Label2.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Label2.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.Label2.Location = New System.Drawing.Point(9, 143)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(80, 20)
        Me.Label2.TabIndex = 11
        Me.Label2.Text = "Localization:"
        '
        'cmbLocaleList
        '
        Me.cmbLocaleList.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.cmbLocaleList.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbLocaleList.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.cmbLocaleList.FormattingEnabled = True
        Me.cmbLocaleList.Location = New System.Drawing.Point(136, 143)
        Me.cmbLocaleList.Name = "cmbLocaleList"
        Me.cmbLocaleList.Size = New System.Drawing.Size(170, 21)
        Me.cmbLocaleList.TabIndex = 12
        '
        'txtLocalizedCaption
        '
        Me.txtLocalizedCaption.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.txtLocalizedCaption.Enabled = False
        Me.txtLocalizedCaption.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.txtLocalizedCaption.Location = New System.Drawing.Point(136, 118)
        Me.txtLocalizedCaption.MaxLength = 100
        Me.txtLocalizedCaption.Name = "txtLocalizedCaption"
        Me.txtLocalizedCaption.Size = New System.Drawing.Size(170, 20)
        Me.txtLocalizedCaption.TabIndex = 14
        '
        'Label3
        '
        Me.Label3.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Label3.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.Label3.Location = New System.Drawing.Point(9, 118)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(105, 20)
        Me.Label3.TabIndex = 13
        Me.Label3.Text = "Caption Translation:"
        '
        'btnSaveAndContinue
        '
        Me.btnSaveAndContinue.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.btnSaveAndContinue.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.btnSaveAndContinue.Location = New System.Drawing.Point(130, 172)
        Me.btnSaveAndContinue.Name = "btnSaveAndContinue"
        Me.btnSaveAndContinue.Size = New System.Drawing.Size(78, 25)
        Me.btnSaveAndContinue.TabIndex = 15
        Me.btnSaveAndContinue.Text = "&Apply"
        '
        'frmAddEditGuestQuestionLocalization
        '
        Me.AcceptButton = Me.btnSaveAndContinue
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.AutoScroll = True
        Me.BackColor = System.Drawing.Color.White
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(320, 240)
        Me.ControlBox = False
        Me.Controls.Add(Me.btnSaveAndContinue)
        Me.Controls.Add(Me.txtLocalizedCaption)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.cmbLocaleList)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.txtLocalizedQuestion)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.txtOptionCaption)
        Me.Controls.Add(Me.lblError)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnSave)
        Me.Controls.Add(Me.txtQuestionText)
        Me.Controls.Add(Me.lblCustomColumnOption)
        Me.Controls.Add(Me.lblOptionName)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "frmAddEditGuestQuestionLocalization"
        Me.Text = "Define Question Option"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
